' Rebuilds the shared teacher and subject tables from the rows typed into this form's grids, with
' class and room tables built by ClassADD and RoomADD. The apply button checks that the first row
' of each grid has its key field filled. It then runs EditStruct, which calls the per-table
' builders. Each builder clears its global arrays, refills them row by row and reports through its
' ByRef flag whether the record count changed. When a count changed on an already-existing
' schedule, dependent lesson settings are wiped, and the shared views are recalculated and
' repainted.
Imports System.Math
Imports IdeaAI2026.Define
Imports System.Windows.Forms.DataGridView
Imports eu = IdeaAI2026.Define2
Imports ef = IdeaAI2026.frmTsuika
Partial Public Class frmTsuika
    Inherits System.Windows.Forms.Form

    Dim _Sinki As Boolean '新規ならTrue
    Dim _BComp As Boolean '完了しているか？
    Public Property Sinki() As Boolean
        Get
            Sinki = _Sinki
        End Get
        Set(value As Boolean)
            _Sinki = value
        End Set
    End Property
    Public Property BComp() As Boolean
        Get
            BComp = _BComp
        End Get
        Set(value As Boolean)
            _BComp = value
        End Set
    End Property
    ''' <summary>
    ''' Reads the same backing field as BComp, but setting it to True also raises the global update
    ''' flag, which setting BComp does not.
    ''' </summary>
    Public Property Complete() As Boolean
        Get
            Complete = BComp
        End Get
        Set(value As Boolean)
            _BComp = value
            If _BComp = True Then gintUpdateFlg = 1
        End Set
    End Property
    ''' <summary>
    ''' Lazily creates the single form instance and makes a new one once the previous one has been
    ''' disposed by closing, so callers can always Show the returned object.
    ''' </summary>
    Public Shared ReadOnly Property Instance() As frmTsuika
        Get
            If _instance Is Nothing OrElse _instance.IsDisposed Then
                _instance = New frmTsuika()
            End If
            Return _instance
        End Get
    End Property
    ''' <summary>
    ''' Adds one empty row to every DBDataGridView on the currently selected tab; grids on other
    ''' tabs are left alone.
    ''' </summary>
    Private Sub gyoTsuika_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gyoTsuika.Click
        For Each ctr In Me.setTabs.SelectedTab.Controls
            If TypeOf (ctr) Is DBDataGridView Then
                ctr.Rows.Add()
            End If
        Next
    End Sub
    ''' <summary>
    ''' Returns 1 on success, 0 when the user declines or gintGuideMSG is nonzero with Replace set,
    ''' and -1 when an exception is shown. Replace is ByRef and comes back True when any builder
    ''' reported a changed record count.
    ''' </summary>
    Private Function EditStruct(ByRef Replace As Boolean) As Short
        'この関数では置き換えるか追加するかで分ける
        Dim flgreset As Boolean = Replace
        Dim flgroom As Boolean = Replace
        Dim flglesson As Boolean = Replace
        Dim flgteach As Boolean = Replace
        Try
            ' The confirmation branch runs only when the caller passes Replace as True;
            ' BtnReplace_Click passes False and goes straight to the builders.
            If Replace = True Then
                If gintGuideMSG = 0 Then
                    Select Case MessageBox.Show(mdi2020.Instance, "置き換えを実行する場合、すでに登録された授業・選択授業の" & vbNewLine & "データは全て破棄されます。続行しますか？",
                                                "確認", MessageBoxButtons.YesNoCancel)
                        Case DialogResult.Yes
                        Case Else
                            Return 0
                    End Select
                Else
                    Return 0
                End If
                Call subUNLoadWithoutME("frmTsuika")

            End If
            ' When editing existing data rather than creating it, a change is counted and the
            ' global update flag is raised before any table is rebuilt.
            If Not Sinki Then
                TesuCNT += 1
                ItteCount += 1
                gintUpdateFlg = 1
            End If
            ' With ChkCurrent ticked, only the table of the visible tab is rebuilt; otherwise all
            ' four run in this order. TeachADD runs last, and its class matching reads gintClass
            ' and Class_Renamed.
            If ChkCurrent.Checked = True Then
                Select Case setTabs.SelectedIndex
                    Case 0
                        Call ClassADD(flgreset)
                    Case 1
                        Call RoomADD(flgroom)
                    Case 2
                        Call LessonADD(flglesson)
                    Case 3
                        Call TeachADD(flgteach)
                End Select
            Else
                Call ClassADD(flgreset)
                Call RoomADD(flgroom)
                Call LessonADD(flglesson)
                Call TeachADD(flgteach)
            End If
            If flgreset = True OrElse flgroom = True OrElse flglesson = True OrElse flgteach = True Then
                Replace = True

            End If
            '置き換えが完了していない場合，
            If Replace = True AndAlso Not Me.Sinki AndAlso (gintJyugyo <> 0 OrElse gintSJyugyo <> 0) Then
                MessageBox.Show(mdi2020.Instance, "元のデータと設定数が一致しないため、全ての授業と選択授業の設定項目の一部が消去されます。", "設定項目の一部消去", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Call IdeaAI2026.ItteModosi.sItteJ(0)
                Call IdeaAI2026.ItteModosi.sItteS(0)
                Call ReDimIN() '入力項目をすべて0クリアする
                Call ERASE_BY_CRLT(flgreset, flgroom, flglesson, flgteach)
            End If

            ' These two calls run on every non-failing path, whether or not anything was erased.
            Call sJSSETALL(False)
            Call sfrmPaintALL()
        Catch ex As Exception
            MessageBox.Show(mdi2020.Instance, ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End Try
        Return 1
    End Function
    ''' <summary>
    ''' Runs validation, the rebuild, and then either the follow-up dialog for new data or a
    ''' completion message for edits.
    ''' </summary>
    Private Sub BtnReplace_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnReplace.Click
        Dim emsg As String = ""
        Dim bufstr As String = ""
        If Me.ChkCurrent.Checked Then
            Select Case setTabs.SelectedIndex
                Case 0
                    ' The first row of each grid is flattened to a comma string. For example, "1,"
                    ' splits to {"1",""}, so field 1 is empty and the message is added. For
                    ' teachers, field 0 is checked instead. A string with no comma is never
                    ' reported.
                    bufstr = DGVSTRconvRow(DGVclass.Rows(0)).Trim
                    If DGVclass.RowCount > 0 AndAlso
                                            bufstr.Contains(",") AndAlso bufstr.Split(",")(1) = "" Then
                        emsg &= "クラスの情報がありません。１件以上の情報を登録してください。" & vbNewLine
                    End If
                Case 1
                    bufstr = DGVSTRconvRow(DGVroom.Rows(0)).Trim
                    If DGVroom.RowCount > 0 AndAlso
                        bufstr.Contains(",") AndAlso bufstr.Split(",")(1) = "" Then
                        emsg &= "教室の情報がありません。　１件以上の情報を登録してください。" & vbNewLine
                    End If
                Case 2
                    bufstr = DGVSTRconvRow(DGVLesson.Rows(0)).Trim
                    If DGVLesson.RowCount > 0 AndAlso
                        bufstr.Contains(",") AndAlso bufstr.Split(",")(1) = "" Then
                        emsg &= "科目の情報がありません。　１件以上の情報を登録してください。" & vbNewLine
                    End If
                Case 3
                    bufstr = DGVSTRconvRow(DGVteach.Rows(0)).Trim
                    If DGVteach.RowCount > 0 AndAlso
                        bufstr.Contains(",") AndAlso bufstr.Split(",")(0) = "" Then
                        emsg &= "先生の情報がありません。　１件以上の情報を登録してください。"
                    End If
            End Select
        Else
            bufstr = DGVSTRconvRow(DGVclass.Rows(0)).Trim
            If DGVclass.RowCount > 0 AndAlso
                                bufstr.Contains(",") AndAlso bufstr.Split(",")(1) = "" Then
                emsg &= "クラスの情報がありません。１件以上の情報を登録してください。" & vbNewLine
            End If
            bufstr = DGVSTRconvRow(DGVroom.Rows(0)).Trim
            If DGVroom.RowCount > 0 AndAlso
                        bufstr.Contains(",") AndAlso bufstr.Split(",")(1) = "" Then
                emsg &= "教室の情報がありません。　１件以上の情報を登録してください。" & vbNewLine
            End If
            bufstr = DGVSTRconvRow(DGVLesson.Rows(0)).Trim
            If DGVLesson.RowCount > 0 AndAlso
                bufstr.Contains(",") AndAlso bufstr.Split(",")(1) = "" Then
                emsg &= "科目の情報がありません。　１件以上の情報を登録してください。" & vbNewLine
            End If
            bufstr = DGVSTRconvRow(DGVteach.Rows(0)).Trim
            If DGVteach.RowCount > 0 AndAlso
                bufstr.Contains(",") AndAlso bufstr.Split(",")(0) = "" Then
                emsg &= "先生の情報がありません。　１件以上の情報を登録してください。"
            End If
        End If
        ' All missing-table messages are shown together, and nothing is rebuilt.
        If emsg <> "" Then MessageBox.Show(mdi2020.Instance, emsg, "情報の入力", MessageBoxButtons.OK) : Exit Sub
        Dim ret As Short
        ret = EditStruct(False)
        If ret = 1 Then Complete = True
        ' Lesson options are verified after every EditStruct call, including when it returned 0 or
        ' -1.
        Call VerifyOPTs_Lessons()
        ' For new data, the form closes after a successful apply whichever answer is given; Yes
        ' opens both lesson setting forms, and No resets gintDAME.
        If Me.Sinki AndAlso ret = 1 Then
            If MessageBox.Show(mdi2020.Instance, "正しく適用されました。引き続き、授業の設定を行いますか？",
                               "問い合わせ", MessageBoxButtons.YesNo) = DialogResult.Yes Then
                frmJyugyo.Instance.Show()
                frmSJyugyo.Instance.Show()
            Else
                gintDAME = 0
            End If
            Me.Close()
        Else
            If ret = 1 Then MessageBox.Show(mdi2020.Instance, "正しく適用されました。", "完了", MessageBoxButtons.OK)
        End If
    End Sub

    ''' <summary>
    ''' Replaces the whole teacher table with the non-empty rows of DGVteach. Index 0 is a fresh
    ''' blank entry, and gintTeach ends at the number of entries filled.
    ''' </summary>
    Private Sub TeachADD(ByRef Replace As Boolean)
        Dim tmpstr As String
        Dim tch As Integer
        Dim clx As Integer
        ' The previous count is kept so the ByRef flag can report whether the number of teachers
        ' changed.
        Dim intLast As Integer = gintTeach
        If Not Sinki Then ItteModosi.sItteT(0)
        Array.Clear(InTeach2020, 0, InTeach2020.Length)
        Array.Clear(InTeach2020, 0, InTeach2020.Length)
        Array.Clear(Teach, 0, Teach.Length)
        Teach(0) = New tblTeach(True)
        gintTeach = 0
        For Each rowT As DataGridViewRow In DGVteach.Rows
            tmpstr = DGVSTRconvRow(rowT)
            Dim flds As String() = tmpstr.Split(",")
            ' The first 11 fields are kept, padding short rows with Nothing, which joins as an
            ' empty string. A blank row therefore always becomes exactly ten commas.
            ReDim Preserve flds(10)
            tmpstr = ""
            Array.ForEach(flds, Sub(n As String)
                                    tmpstr &= "," & n
                                End Sub)
            tmpstr = tmpstr.Remove(0, 1)
            ' A row is skipped when it is empty or holds nothing but the words 連続可, 非常勤 or 休憩不要.
            ' Those values alone do not create a teacher.
            If tmpstr <> ",,,,,,,,,," AndAlso tmpstr.Replace("連続可", "").Replace("非常勤", "").Replace("休憩不要", "") <> ",,,,,,,,,," Then
                ' The option cells below are written into Teach(gintTeach), the entry this parse
                ' call is expected to have just added.
                Call subTeachGetPP(tmpstr, rowT.Tag)
                ' For teachers marked 非常勤, the maximum is forced to 0 even when a number is
                ' entered; non-numeric text also gives 0.
                If Teach(gintTeach).strZoku5 <> "非常勤" AndAlso rowT.Cells(11).Value IsNot Nothing AndAlso IsNumeric(rowT.Cells(11).Value) Then
                    Teach(gintTeach).optMAX = CInt(rowT.Cells(11).Value)
                Else
                    Teach(gintTeach).optMAX = 0
                End If
                If rowT.Cells(12).Value IsNot Nothing AndAlso IsNumeric(rowT.Cells(12).Value) Then
                    Teach(gintTeach).optMAXAM = CInt(rowT.Cells(12).Value)
                Else
                    Teach(gintTeach).optMAXAM = 0
                End If
                If rowT.Cells(13).Value IsNot Nothing AndAlso IsNumeric(rowT.Cells(13).Value) Then
                    Teach(gintTeach).optMAXPM = CInt(rowT.Cells(13).Value)
                Else
                    Teach(gintTeach).optMAXPM = 0
                End If
                If rowT.Cells(14).Value IsNot Nothing AndAlso IsNumeric(rowT.Cells(14).Value) Then
                    Teach(gintTeach).optMAXKousoku = CInt(rowT.Cells(14).Value)
                Else
                    Teach(gintTeach).optMAXKousoku = 0
                End If
                ' This checkbox is stored inverted: checked gives 0 and unchecked gives 1. Cell 17
                ' below works the same way.
                If rowT.Cells(15).Value = True Then
                    Teach(gintTeach).optMAXKousokuHiruyasumi = 0
                Else
                    Teach(gintTeach).optMAXKousokuHiruyasumi = 1
                End If
                '#則連続1日の時は指定されても連続数を０にする
                If Teach(gintTeach).optRENZOK < 1 AndAlso rowT.Cells(16).Value IsNot Nothing AndAlso IsNumeric(rowT.Cells(16).Value) Then
                    Teach(gintTeach).optRENs = CInt(rowT.Cells(16).Value)
                Else
                    Teach(gintTeach).optRENs = 0
                End If
                If rowT.Cells(17).Value = True Then
                    Teach(gintTeach).optRENBRK = 0
                Else
                    Teach(gintTeach).optRENBRK = 1
                End If
                If Teach(gintTeach).opt1JKN < 1 AndAlso rowT.Cells(18).Value IsNot Nothing AndAlso IsNumeric(rowT.Cells(18).Value) Then
                    Teach(gintTeach).optNJKN = CInt(rowT.Cells(18).Value)
                Else
                    Teach(gintTeach).optNJKN = 0
                End If
                If rowT.Cells(19).Value IsNot Nothing AndAlso rowT.Cells(19).Value = True Then
                    Teach(gintTeach).opt1JKin = 1
                Else
                    Teach(gintTeach).opt1JKin = 0
                End If
                If rowT.Cells(20).Value IsNot Nothing AndAlso rowT.Cells(20).Value = True Then
                    Teach(gintTeach).optGOZEN = 1
                Else
                    Teach(gintTeach).optGOZEN = 0
                End If
                ' Only a genuine Boolean True sets optONAJ; any other value type counts as off.
                If rowT.Cells(21).Value IsNot Nothing AndAlso TypeOf rowT.Cells(21).Value Is Boolean AndAlso rowT.Cells(21).Value = True Then
                    Teach(gintTeach).optONAJ = 1
                Else
                    Teach(gintTeach).optONAJ = 0
                End If
                If rowT.Cells(22).Value IsNot Nothing AndAlso rowT.Cells(22).Value = True Then
                    Teach(gintTeach).optTCLSRen = 1
                Else
                    Teach(gintTeach).optTCLSRen = 0
                End If
                If rowT.Cells(23).Value IsNot Nothing AndAlso rowT.Cells(23).Value = True Then
                    Teach(gintTeach).optSameGakunen = 1
                Else
                    Teach(gintTeach).optSameGakunen = 0
                End If
                If rowT.Cells(24).Value IsNot Nothing AndAlso rowT.Cells(24).Value = True Then
                    Teach(gintTeach).optSameSchoolREN = 1
                Else
                    Teach(gintTeach).optSameSchoolREN = 0
                End If
                If rowT.Cells(25).Value IsNot Nothing AndAlso rowT.Cells(25).Value = True Then
                    Teach(gintTeach).optNoSameSchoolPDay = 1
                Else
                    Teach(gintTeach).optNoSameSchoolPDay = 0
                End If
            End If
        Next
        '共通のInTeach(マス別設定クラス）>>TblIN2020でマージする 

        ReDim Preserve InTeach2020(gintTeach + 1)

        'ReDimしたが初期確保した中身が入っていることがあったので対策
        For tch = 0 To InTeach2020.Length - 1

            ' Any slot whose DDHH is still Nothing, including slots added by the resize, is given
            ' a freshly initialised TblIN2020.
            If InTeach2020(tch).DDHH Is Nothing Then
                InTeach2020(tch) = New TblIN2020(True)
            End If
        Next
        GC.Collect()
        '登録を完了する前に先生クラスの自動設定を行う
        If gintClass > 0 Then
            For tch = 1 To gintTeach
                For clx = 1 To gintClass
                    ' Both names are trimmed and converted to narrow-width characters before
                    ' comparing, so a full-width and a half-width spelling of the same class name
                    ' match. The first matching class wins for each teacher. A later teacher
                    ' matching the same class overwrites that class's strZoku3.
                    If StrConv(Trim(Teach(tch).strZoku3), vbNarrow, 1041) = StrConv(Trim(Class_Renamed(clx).strName), vbNarrow, 1041) Then
                        Teach(tch).intRoom = clx
                        Class_Renamed(clx).strZoku3 = Trim(Teach(tch).strName)
                        Exit For
                    End If
                Next

            Next
        End If
        ' A changed count, not changed content, is what signals replacement; renaming teachers
        ' while keeping the count leaves Replace False.
        Replace = If(gintTeach = intLast, False, True)
    End Sub
    ''' <summary>
    ''' Replaces the whole subject table with non-empty DGVLesson rows, following the same clear,
    ''' parse and resize pattern as TeachADD but with six text fields.
    ''' </summary>
    Private Sub LessonADD(ByRef Replace As Boolean)
        Dim tmpstr As String
        Dim lsx As Integer
        Dim intLast As Integer = gintLesson
        If Not Sinki Then ItteModosi.sItteL(0)
        Array.Clear(InLesson2020, 0, InLesson2020.Length)
        Array.Clear(InLesson2020, 0, InLesson2020.Length)
        Array.Clear(Lesson, 0, Lesson.Length)
        Lesson(0) = New tblLesson(True)
        gintLesson = 0
        For Each rowL As DataGridViewRow In DGVLesson.Rows
            tmpstr = DGVSTRconvRow(rowL)
            Dim flds As String() = tmpstr.Split(",")
            ReDim Preserve flds(5)
            tmpstr = ""
            Array.ForEach(flds, Sub(n As String)
                                    tmpstr &= "," & n
                                End Sub)
            tmpstr = tmpstr.Remove(0, 1)

            If tmpstr <> ",,,,," Then

                Call subKamGetPP(tmpstr, rowL.Tag)

                ' Each checkbox sets its flag to 1 only when ticked; unticked cells leave whatever
                ' value the parsed entry already holds.
                If rowL.Cells(6).Value = True Then Lesson(gintLesson).intNOCount = 1
                If rowL.Cells(7).Value = True Then Lesson(gintLesson).int2DayRun = 1
                If rowL.Cells(8).Value = True Then Lesson(gintLesson).int2DayOnly2 = 1
                If rowL.Cells(9).Value = True Then Lesson(gintLesson).int2DayWKEND = 1
                If rowL.Cells(10).Value = True Then Lesson(gintLesson).intCareAFTN = 1
                If rowL.Cells(11).Value = True Then Lesson(gintLesson).int2NoAFTN = 1
                If rowL.Cells(12).Value = True Then Lesson(gintLesson).int2PDay = 1
                ' An empty cell leaves int2PDState untouched. Text that does not parse falls back
                ' to 2, so "3" stores 3 and "abc" stores 2.
                If rowL.Cells(13).Value IsNot Nothing AndAlso rowL.Cells(13).Value <> "" Then
                    If Integer.TryParse(rowL.Cells(13).Value, Lesson(gintLesson).int2PDState) = False Then
                        Lesson(gintLesson).int2PDState = 2
                    End If
                End If
                If rowL.Cells(14).Value = True Then Lesson(gintLesson).int2PDEach = 1
                If rowL.Cells(15).Value = True Then Lesson(gintLesson).intSpecialP = 1
            End If

        Next
        '共通のInLesson(マス別設定クラス）>>TblIN2020でマージする 

        ReDim Preserve InLesson2020(gintLesson + 1)

        'ReDimしたが初期確保した中身が入っていることがあったので対策
        For lsx = 0 To InLesson2020.Length - 1
            If InLesson2020(lsx).DDHH Is Nothing Then
                InLesson2020(lsx) = New TblIN2020(True)
            End If
        Next
        GC.Collect()
        ' Reports True only when the number of subjects differs from the count before the rebuild.
        Replace = If(gintLesson = intLast, False, True)
    End Sub
End Class
