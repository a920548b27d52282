Option Strict Off
Option Explicit On
Module ItteModosi

    ''' <summary>
    ''' The recorders and both stepping routines treat 0 as history off, and sItteCLEAR then
    ''' rebuilds empty tables instead of trimming; with 2 each recorder also drops the oldest step
    ''' once its cursor passes the cap set by setItteState, and other nonzero values record without
    ''' that cap check.
    ''' </summary>
    Public gintItteFLG As Integer '0:非正式 1:正式（切る場合、物理的にファイルを消す）
    ''' <summary>
    ''' Default mode for sItteModosiTZN: 1 compares only the records of the current step, 2 compares
    ''' every applied record at or before it, and any other value makes that function return 0.
    ''' </summary>
    Public gintItteView As Integer '0:先読み 1:ビューのみ 2:静的（読み込む）ファイルを表示
    ''' <summary>
    ''' Step number stamped into every record as it is written; sItteModosi applies the records
    ''' stamped with the current value and then lowers it by one, while sItteModosiUndo raises it by
    ''' one before applying the records stamped with the new value.
    ''' </summary>
    Public TesuCNT As Integer 'テーブル0から数える。初期状態は0で、最初の操作=1手目
    ''' <summary>
    ''' Highest step redo may return to; every recorder and sItteCLEAR set it back to TesuCNT, which
    ''' closes the redo range.
    ''' </summary>
    Public TesuCNTMAX As Integer '編集中にUNDOした場合、最大値を記録しておく
    ''' <summary>
    ''' Number of steps that can still be undone: sItteModosi refuses to run at 0 and lowers it,
    ''' sItteModosiUndo raises it, and sItteCLEAR lowers it when it drops the oldest step.
    ''' </summary>
    Public ItteCount As Integer '編集中に白紙に戻した場合、最大値を記録しておく
    ''' <summary>
    ''' Ceiling for ItteCount during redo; the recorders copy ItteCount into it, so writing a new
    ''' record ends any pending redo.
    ''' </summary>
    Public ItteCountMAX As Integer '編集中に白紙に戻した場合、最大値を記録しておく
    ''' <summary>
    ''' Set to 1 once the user answers Yes in the out-of-memory dialog; after that the recorders'
    ''' error handlers drop old steps without asking again.
    ''' </summary>
    Public mMflg As Integer

    ''' <summary>
    ''' Records are written from slot 1 up to the table's cursor; slot 0 never receives a record and
    ''' keeps TesuCNT 0, which is what ends the backward walks in sItteModosi.
    ''' </summary>
    Public ItteK() As ItteKIHONTBL '基本情報
    Public ItteO() As ItteOPTTBL '選択肢
    ''' <summary>
    ''' ItteC and ItteC1 share indexes: the class record and its IN data from one snapshot sit in
    ''' the same slot, and every resize, shift and trim handles both together; the same pairing
    ''' holds for ItteR and ItteR1, ItteL and ItteL1, and ItteT and ItteT1.
    ''' </summary>
    Public ItteC() As ItteClassTBL 'クラス
    Public ItteC1() As Define2.TblIN2020 'クラスのIN情報
    Public ItteR() As ItteRoomTBL '部屋
    Public ItteR1() As Define2.TblIN2020 '部屋のIN情報
    Public ItteL() As ItteLessonTBL '授業
    Public ItteL1() As Define2.TblIN2020 '授業のIN情報
    Public ItteT() As ItteTeachTBL '先生
    Public ItteT1() As Define2.TblIN2020 '先生のIN情報
    ''' <summary>
    ''' ItteS and ItteJ have no companion IN array; each of their records holds one whole course
    ''' entry.
    ''' </summary>
    Public ItteS() As ItteSentakuTBL '生かし受講生徒（自由選択）
    Public ItteJ() As ItteJugyoTBL '生かし授業群

    ''' <summary>
    ''' Scratch copies filled with the live data just before a record is swapped in, so that the
    ''' displaced live values can be written back into that record for the opposite direction.
    ''' </summary>
    Public wkItteK As ItteKIHONTBL '基本情報（作業用）
    Public wkItteO As ItteOPTTBL '選択肢（作業用）
    Public wkItteC As ItteClassTBL 'クラス（作業用）
    Public wkItteC1 As Define2.TblIN2020 'クラスのIN情報（作業用）
    Public wkItteR As ItteRoomTBL '部屋
    Public wkItteR1 As Define2.TblIN2020 '部屋のIN情報
    Public wkItteL As ItteLessonTBL '授業
    Public wkItteL1 As Define2.TblIN2020 '授業のIN情報
    Public wkItteT As ItteTeachTBL '先生
    Public wkItteT1 As Define2.TblIN2020 '先生のIN情報
    ''' <summary>
    ''' The two course scratch copies are arrays that sItteSWK and sItteJWK re-create with a single
    ''' element on every call.
    ''' </summary>
    Public wkItteS() As ItteSentakuTBL '生かし受講生徒（作業用）
    Public wkItteJ() As ItteJugyoTBL '生かし授業群（作業用）

    ''' <summary>
    ''' Cursor of each table: the index of the last record whose change is currently applied, 0 when
    ''' nothing is recorded or everything is undone. Recorders advance it before writing,
    ''' sItteModosi lowers it past each swapped record and sItteModosiUndo moves it forward.
    ''' </summary>
    Public ItteKNUM As Integer 'ItteKのポインタ（末尾に1加算し、その地点にコピーする）
    Public ItteONUM As Integer 'ItteOのポインタ（末尾に1加算し、その地点にコピーする）
    Public ItteCNUM As Integer 'ItteCのポインタ（末尾に1加算し、その地点にコピーする）
    Public ItteRNUM As Integer 'ItteRのポインタ（末尾に1加算し、その地点にコピーする）
    Public ItteLNUM As Integer 'ItteLのポインタ（末尾に1加算し、その地点にコピーする）
    Public ItteTNUM As Integer 'ItteTのポインタ（末尾に1加算し、その地点にコピーする）
    Public ItteSNUM As Integer 'ItteSのポインタ（末尾に1加算し、その地点にコピーする）
    Public ItteJNUM As Integer 'ItteJのポインタ（末尾に1加算し、その地点にコピーする）

    ''' <summary>
    ''' Last record redo may reach in each table. Every recorder sets all eight to the cursors, and
    ''' sItteModosi raises one of them when it inserts records for entities that were added in the
    ''' step being undone.
    ''' </summary>
    Public ItteKNUMAX As Integer 'ポインタの最大値（末尾に1加算し、その地点にコピーする）
    Public ItteONUMAX As Integer 'ポインタの最大値（末尾に1加算し、その地点にコピーする）
    Public ItteCNUMAX As Integer 'ポインタの最大値（末尾に1加算し、その地点にコピーする）
    Public ItteRNUMAX As Integer 'ポインタの最大値（末尾に1加算し、その地点にコピーする）
    Public ItteLNUMAX As Integer 'ポインタの最大値（末尾に1加算し、その地点にコピーする）
    Public ItteTNUMAX As Integer 'ポインタの最大値（末尾に1加算し、その地点にコピーする）
    Public ItteSNUMAX As Integer 'ポインタの最大値（末尾に1加算し、その地点にコピーする）
    Public ItteJNUMAX As Integer 'ポインタの最大値（末尾に1加算し、その地点にコピーする）

    ''' <summary>
    ''' Caps written by setItteState; the recorders compare a cursor against its cap only when
    ''' gintItteFLG is 2 and GBoolCancelCLEAR is False.
    ''' </summary>
    Public ItteKMAX As Integer
    Public ItteOMAX As Integer
    Public ItteCMAX As Integer
    Public ItteRMAX As Integer
    Public ItteLMAX As Integer
    Public ItteTMAX As Integer
    Public ItteSMAX As Integer
    Public ItteJMAX As Integer


    ''' <summary>
    ''' When True the recorders skip the cap check, so the history grows past the ItteKMAX to
    ''' ItteJMAX caps without dropping the oldest step.
    ''' </summary>
    Public GBoolCancelCLEAR As Boolean = False '作業領域を超えた場合に「新規作成」する時に作業領域を初期化して手戻しを記録する

    '教室コマ情報の変更を記録：該当クラスが存在した場合に、記録済みフラグに対応するフラグを立てる
    Public updateCC(200) As Integer 'クラスコマ数.updateC(0)は件数
    ''' <summary>
    ''' In each of these four lists index 0 holds the count and the numbers start at index 1;
    ''' sUpDispReg is the routine in this module that fills them.
    ''' </summary>
    Public updateRR(200) As Integer '教室コマ数.updateR(0)は件数
    Public updateLL(200) As Integer '授業コマ数.updateL(0)は件数
    Public updateTT(200) As Integer '授業コマ数.updateT(0)は件数

    'ユーザー定義型の変数をバイトコピーで複製
    Public Function ItteKIHONTBLClones(ByVal target As ItteKIHONTBL) As ItteKIHONTBL
        ' Builds an independent copy of a basic-settings record: scalars and strings are assigned,
        ' and the arrays gintGakko, gstrDay, gstrHour and gintKihon.iNM are cloned so copy and
        ' source do not share those arrays. All four must be non-Nothing in the source, because
        ' calling Clone on Nothing raises a NullReferenceException; the gintGakko array allocated
        ' by Initialize is simply replaced.
        Dim ret As New ItteKIHONTBL
        ret.Initialize()
        ret.TesuCNT = target.TesuCNT
        ret.gintGakko = target.gintGakko.Clone
        ret.gstrGName = target.gstrGName
        ret.gintHiruyasumi = target.gintHiruyasumi
        ret.gstrJName = target.gstrJName
        ret.gintDay = target.gintDay
        ret.gstrDay = target.gstrDay.Clone
        ret.gintHour = target.gintHour
        ret.gstrHour = target.gstrHour.Clone
        ret.gintMAX = target.gintMAX
        ret.gstrLHRname = target.gstrLHRname
        ret.gintKihon.iNM = target.gintKihon.iNM.Clone
        Return ret
    End Function

    'ユーザー定義型の変数をバイトコピーで複製
    Public Function ItteOPTTBLClones(ByVal target As ItteOPTTBL) As ItteOPTTBL
        ' Copies an options record field by field into work1; the three 2-D arrays and
        ' gintOPTMASK.iNM are cloned so later edits to either side stay apart. ItteOPTTBL is a
        ' structure, so assigning work1 to ret copies the value rather than sharing it.
        Dim work1 As New ItteOPTTBL
        Dim ret As ItteOPTTBL
        work1.Initialize()
        work1.TesuCNT = target.TesuCNT
        work1.gintOPTKamMAX = target.gintOPTKamMAX
        work1.gintOPTKam = target.gintOPTKam.Clone
        work1.gintOPTAfterCLMAX = target.gintOPTAfterCLMAX
        work1.gintOPTAfterCLs = target.gintOPTAfterCLs.Clone
        work1.gintOPTAfterTEMAX = target.gintOPTAfterTEMAX
        work1.gintOPTAfterTEs = target.gintOPTAfterTEs.Clone
        work1.gintSIKO = target.gintSIKO
        work1.gintABC = target.gintABC
        work1.gintONAJI = target.gintONAJI
        work1.gintOBIFLG = target.gintOBIFLG
        work1.gintOPTMAX = target.gintOPTMAX
        work1.gintOPTREN = target.gintOPTREN
        work1.gintOPTRENBRK = target.gintOPTRENBRK
        work1.gintOPTDBLV = target.gintOPTDBLV
        work1.gintOPTGOZEN = target.gintOPTGOZEN
        work1.gintOPTYOKO = target.gintOPTYOKO
        work1.gintTCLSRen = target.gintTCLSRen
        work1.gintOPTMASK.iNM = target.gintOPTMASK.iNM.Clone
        ret = work1
        Return ret
    End Function

    'ユーザー定義型の変数をバイトコピーで複製
    Public Function ItteClassTBLClones(ByVal target As ItteClassTBL) As ItteClassTBL
        ' Copies the header fields of a class record and leaves copying the embedded class data to
        ' Define.tClaClones.
        Dim ret As New ItteClassTBL
        ret.Initialize()
        ret.TesuCNT = target.TesuCNT
        ret.gintClass = target.gintClass
        ret.iNum = target.iNum
        ret.Class_Renamed = Define.tClaClones(target.Class_Renamed)
        Return ret
    End Function

    'ユーザー定義型の変数をバイトコピーで複製
    Public Function ItteRoomTBLClones(ByVal target As ItteRoomTBL) As ItteRoomTBL
        ' Room records reuse the class data type, so Define.tClaClones copies the room part too.
        Dim ret As New ItteRoomTBL
        ret.Initialize()
        ret.TesuCNT = target.TesuCNT
        ret.gintRoom = target.gintRoom
        ret.iNum = target.iNum
        ret.Room = Define.tClaClones(target.Room)
        Return ret
    End Function

    'ユーザー定義型の変数をバイトコピーで複製
    Public Function ItteLessonTBLClones(ByVal target As ItteLessonTBL) As ItteLessonTBL
        ' Same pattern as the class copy, with Define.tLesClones for the lesson part.
        Dim ret As New ItteLessonTBL
        ret.Initialize()
        ret.TesuCNT = target.TesuCNT
        ret.gintLesson = target.gintLesson
        ret.iNum = target.iNum
        ret.Lesson = Define.tLesClones(target.Lesson)
        Return ret
    End Function

    'ユーザー定義型の変数をバイトコピーで複製
    Public Function ItteTeachTBLClones(ByVal target As ItteTeachTBL) As ItteTeachTBL
        ' Same pattern; the teacher part goes through its own Clones method.
        Dim ret As New ItteTeachTBL
        ret.Initialize()
        ret.TesuCNT = target.TesuCNT
        ret.gintTeach = target.gintTeach
        ret.iNum = target.iNum
        ret.Teach = target.Teach.Clones
        Return ret
    End Function


    'ユーザー定義型の変数をバイトコピーで複製
    Public Function ItteSentakuTBLClones(ByVal target As ItteSentakuTBL) As ItteSentakuTBL
        ' Same pattern for a free-choice course record, copied through the Sentaku value's Clones
        ' method.
        Dim ret As New ItteSentakuTBL
        ret.Initialize()
        ret.TesuCNT = target.TesuCNT
        ret.gintSJyugyo = target.gintSJyugyo
        ret.iNum = target.iNum
        ret.Sentaku = target.Sentaku.Clones
        Return ret
    End Function

    'ユーザー定義型の変数をバイトコピーで複製
    Public Function ItteJugyoTBLClones(ByVal target As ItteJugyoTBL) As ItteJugyoTBL
        ' Same pattern for a course-group record, with the JUGYO part copied by
        ' Define.tJYUGYOClones.
        Dim ret As New ItteJugyoTBL
        ret.Initialize()
        ret.TesuCNT = target.TesuCNT
        ret.gintJyugyo = target.gintJyugyo
        ret.iNum = target.iNum
        ret.JUGYO = Define.tJYUGYOClones(target.JUGYO)
        Return ret
    End Function

    '**** 教室コマ情報の変更を記録 *****
    Public Sub sUpDispReg(ByRef UpCRLT As Define2.tblCRLT)
        ' Adds the class, room, lesson and teacher numbers of one slot to the four update lists,
        ' each number once. The search depends on a For loop leaving its counter at the upper
        ' bound plus one when it finds nothing: with updateCC(0) = 2 holding 5 and 7, intC = 7
        ' stops the search at jj = 2, which is not above the count, so nothing is added; intC = 9
        ' ends with jj = 3, so 9 is stored at index 3 and the count becomes 3.
        Dim jj As Integer

        ' An empty list skips the search and sets jj to 1, the first free index.
        If updateCC(0) > 0 Then
            For jj = 1 To updateCC(0)
                If updateCC(jj) = UpCRLT.intC Then Exit For
            Next
        Else : jj = 1
        End If
        ' jj above the count means no match was found; jj < 200 is the only bound, so once 199
        ' numbers are stored jj reaches 200 and further numbers are not added.
        If jj > updateCC(0) And jj < 200 Then
            updateCC(0) += 1 : updateCC(jj) = UpCRLT.intC
        End If

        ' The same search and append repeat for rooms, lessons and teachers, each reusing jj.
        If updateRR(0) > 0 Then
            For jj = 1 To updateRR(0)
                If updateRR(jj) = UpCRLT.intR Then Exit For
            Next
        Else : jj = 1
        End If
        If jj > updateRR(0) And jj < 200 Then
            updateRR(0) += 1 : updateRR(jj) = UpCRLT.intR
        End If

        If updateLL(0) > 0 Then
            For jj = 1 To updateLL(0)
                If updateLL(jj) = UpCRLT.intL Then Exit For
            Next
        Else : jj = 1
        End If
        If jj > updateLL(0) And jj < 200 Then
            updateLL(0) += 1 : updateLL(jj) = UpCRLT.intL
        End If

        If updateTT(0) > 0 Then
            For jj = 1 To updateTT(0)
                If updateTT(jj) = UpCRLT.intT Then Exit For
            Next
        Else : jj = 1
        End If
        If jj > updateTT(0) And jj < 200 Then
            updateTT(0) += 1 : updateTT(jj) = UpCRLT.intT
        End If

    End Sub

    '基本情報が変わった
    Public Sub sItteK()

        ' Records the live basic settings as a new record at the current step. Order matters:
        ' gintUpdateFlg is set even when recording is off, the cap check may drop the oldest step
        ' before growing, the redo maxima are lowered, the array is resized to exactly one slot
        ' past the cursor, and only then does the cursor advance and the snapshot get written.
        ' Finally every NUMAX is synced to its cursor.
        Dim i As Integer
        Dim j As Integer
        ' Static, so the retry count carries over between calls; it is reset to 0 only in the
        ' handler branches that stop retrying.
        Static errCnt As Integer

        gintUpdateFlg = 1
        On Error GoTo err_

        ' gintModeFLG = 1 also suppresses recording; this exit comes after gintUpdateFlg is set,
        ' so that flag is raised either way.
        If gintItteFLG = 0 Or gintModeFLG = 1 Then Exit Sub
        If gintItteFLG = 2 Then
            If GBoolCancelCLEAR = False Then
                ' Cursor already past the cap: drop the oldest step first. Example with
                ' gintItteFLG = 2 and ItteKMAX = 50: at ItteKNUM = 51, sItteCLEAR removes the
                ' records of one step and shortens the cursor before the new slot is added.
                If ItteKNUM > ItteKMAX Then
                    sItteCLEAR()
                End If
            End If
        End If
        ' Writing a new record ends the redo range, so both maxima are brought down to the present
        ' values.
        ItteCountMAX = ItteCount
        TesuCNTMAX = TesuCNT
        ' The loop reruns the resize after the error handler has set i = 1 and execution has
        ' resumed after the failing statement; sItteCLEAR then frees history, and i = 0 at the top
        ' allows another attempt.
        Do
            i = 0
            ' Resizing to ItteKNUM + 1 both makes room for the new record and truncates any redo
            ' records stored beyond the cursor.
            ReDim Preserve ItteK(ItteKNUM + 1) '作業領域を1件増加
            ' The slot past the cursor may still hold a record from an undone step, so it is reset
            ' before use.
            For j = ItteKNUM + 1 To ItteK.Length - 1
                ItteK(j).Initialize() '作業領域を初期化
            Next
            If i = 1 Then sItteCLEAR()
        Loop Until i = 0

        ' The cursor moves first, so the new record lands one past the last applied record; arrays
        ' taken from the live globals are cloned so later edits do not alter the record.
        ItteKNUM += 1
        'ItteKの末尾に記録
        ItteK(ItteKNUM).TesuCNT = TesuCNT
        ItteK(ItteKNUM).gintGakko = gintGakkoAR.Clone
        ItteK(ItteKNUM).gstrGName = gstrGName
        ItteK(ItteKNUM).gintHiruyasumi = gintHiruyasumi
        ItteK(ItteKNUM).gstrJName = gstrJName
        ItteK(ItteKNUM).gintDay = gintDay
        ItteK(ItteKNUM).gstrDay = gstrDay.Clone
        ItteK(ItteKNUM).gstrLHRname = GSTRLHRname
        ItteK(ItteKNUM).gintHour = gintHour
        ItteK(ItteKNUM).gstrHour = gstrHour.Clone
        ItteK(ItteKNUM).gintMAX = gintMAX
        ItteK(ItteKNUM).gintKihon.iNM = gintKihon.iNM.Clone

        mdi2020.Instance.menuItteModosi.Enabled = True
        mdi2020.Instance.menuIttecls.Enabled = True

        '作業領域の最大値を同期
        ItteKNUMAX = ItteKNUM
        ' Every table's NUMAX is reset, not only this one, because a new step ends redo for all
        ' tables at once.
        ItteONUMAX = ItteONUM
        ItteCNUMAX = ItteCNUM
        ItteRNUMAX = ItteRNUM
        ItteLNUMAX = ItteLNUM
        ItteTNUMAX = ItteTNUM
        ItteSNUMAX = ItteSNUM
        ItteJNUMAX = ItteJNUM
        Exit Sub

' Reached for any runtime error after On Error, such as a failed ReDim. The first four errors
' re-execute the failing statement with Resume; on the fifth the user is asked once whether old
' steps may be dropped, and later fifth failures drop them without asking because mMflg is then 1.
err_:   '作業領域を超えた場合
        errCnt += 1
        If errCnt < 5 Then Resume '繰り返し実行(4回まで)
        If mMflg = 0 Then
            ' Yes sets i = 1 and resumes after the failing statement, so the Do loop calls
            ' sItteCLEAR and retries; No resets the count and re-executes the same statement; the
            ' remaining case leaves without recording.
            Select Case MessageBox.Show(mdi2020.Instance, "メモリ不足で一手戻しの記憶領域が確保できません。古い手順を無効にしますか？　「いいえ」で再実行します。", "作業領域が不足しました", System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Error)
                Case System.Windows.Forms.DialogResult.Yes
                    errCnt = 0
                    i = 1
                    mMflg = 1
                    Resume Next
                Case System.Windows.Forms.DialogResult.No
                    errCnt = 0
                    Resume
                Case Else
                    Exit Sub
            End Select
        End If
        ' Reached when mMflg is already 1: reset the counter and let the loop drop old steps
        ' before the next attempt.
        errCnt = 0
        i = 1
        Resume Next
    End Sub

    '基本情報を作業領域へコピー
    Public Sub sItteKWK()

        '基本情報を作業領域へコピー
        wkItteK.Initialize()
        ' Snapshot of the live basic settings that sItteModosi and sItteModosiUndo use to hold the
        ' values displaced by a swap; its field list must match the restore code in both routines
        ' or a field would be lost in the swap.
        wkItteK.TesuCNT = TesuCNT
        wkItteK.gintGakko = gintGakkoAR.Clone
        wkItteK.gstrGName = gstrGName
        wkItteK.gintHiruyasumi = gintHiruyasumi
        wkItteK.gstrJName = gstrJName
        wkItteK.gintDay = gintDay
        wkItteK.gstrDay = gstrDay.Clone
        wkItteK.gstrLHRname = GSTRLHRname
        wkItteK.gintHour = gintHour
        wkItteK.gstrHour = gstrHour.Clone
        wkItteK.gintMAX = gintMAX
        wkItteK.gintKihon.iNM = gintKihon.iNM.Clone

    End Sub


    ''' <summary>
    ''' Sets the per-table caps from gintItteFLG and the current entity counts, so it depends on
    ''' those counts being set first. Mode 0 uses fixed caps, mode 1 sets caps just under
    ''' Integer.MaxValue that leave twice the entity count as headroom, and mode 2 scales with the
    ''' data: gintClass = 30 gives ItteCMAX = 300, gintTeach = 40 gives ItteTMAX = 640 and
    ''' gintJyugyo = 100 gives ItteJMAX = 2000. Other modes leave the caps unchanged.
    ''' </summary>
    Public Sub setItteState()
        Select Case gintItteFLG
            Case 0
                ItteKMAX = 50
                ItteOMAX = 50
                ItteCMAX = 400
                ItteRMAX = 400
                ItteLMAX = 400
                ItteTMAX = 600
                ItteSMAX = 500
                ItteJMAX = 2500
            Case 1
                ItteKMAX = Integer.MaxValue - 50
                ItteOMAX = Integer.MaxValue - 50
                ItteCMAX = Integer.MaxValue - gintClass * 2
                ItteRMAX = Integer.MaxValue - gintRoom * 2
                ItteLMAX = Integer.MaxValue - gintLesson * 2
                ItteTMAX = Integer.MaxValue - gintTeach * 2
                ItteSMAX = Integer.MaxValue - gintSJyugyo * 2
                ItteJMAX = Integer.MaxValue - gintJyugyo * 2
            Case 2
                ItteKMAX = 50
                ItteOMAX = 50
                ItteCMAX = gintClass * 10
                ItteRMAX = gintRoom * 10
                ItteLMAX = gintLesson * 10
                ItteTMAX = gintTeach * 16
                ItteSMAX = gintSJyugyo * 10
                ItteJMAX = gintJyugyo * 20
        End Select
    End Sub


    '選択肢が変わった

    Public Sub sItteO()
        ' Records the live option settings at the current step with the same guards, cap check,
        ' redo cut, retry handling and NUMAX sync as sItteK.
        Dim i As Integer
        Static errCnt As Integer

        gintUpdateFlg = 1
        On Error GoTo err_

        If gintItteFLG = 0 Or gintModeFLG = 1 Then Exit Sub
        If gintItteFLG = 2 Then
            If GBoolCancelCLEAR = False Then
                If ItteONUM > ItteOMAX Then
                    sItteCLEAR()
                End If
            End If
        End If
        ItteCountMAX = ItteCount
        TesuCNTMAX = TesuCNT
        Do
            i = 0
            ' Only the single new slot is reset, addressed directly as ItteONUM + 1.
            ReDim Preserve ItteO(ItteONUM + 1) '作業領域を1件増加
            ItteO(ItteONUM + 1).Initialize() '作業領域を初期化
            If i = 1 Then sItteCLEAR()
        Loop Until i = 0

        ItteONUM += 1
        'ItteOの末尾に記録
        ItteO(ItteONUM).TesuCNT = TesuCNT
        ItteO(ItteONUM).gintOPTKamMAX = gintOPTKamMAX
        ItteO(ItteONUM).gintOPTAfterTEMAX = gintOPTAfterTEMAX
        ItteO(ItteONUM).gintOPTAfterCLMAX = gintOPTAfterCLMAX
        ItteO(ItteONUM).gintOPTKam = gintOPTKam.Clone
        ItteO(ItteONUM).gintOPTAfterTEs = gintOPTAfterTEs.Clone
        ItteO(ItteONUM).gintOPTAfterCLs = gintOPTAfterCLs.Clone
        ItteO(ItteONUM).gintSIKO = gintSIKO
        ItteO(ItteONUM).gintABC = gintABC
        ItteO(ItteONUM).gintONAJI = gintONAJI
        ItteO(ItteONUM).gintOBIFLG = gintOBIFLG
        ItteO(ItteONUM).gintOPTMAX = gintOPTMAX
        ItteO(ItteONUM).gintOPTREN = gintOPTREN
        ItteO(ItteONUM).gintOPTRENBRK = gintOPTRENBRK
        ItteO(ItteONUM).gintOPTDBLV = gintOPTDBLV
        ItteO(ItteONUM).gintOPTGOZEN = gintOPTGOZEN
        ItteO(ItteONUM).gintOPTYOKO = gintOPTYOKO
        ItteO(ItteONUM).gintTCLSRen = gintTCLSRen
        ' The mask is taken from the global gintMASK into the record's gintOPTMASK; the swap
        ' routines write it back to gintMASK.
        ItteO(ItteONUM).gintOPTMASK.iNM = gintMASK.iNM.Clone

        mdi2020.Instance.menuItteModosi.Enabled = True
        mdi2020.Instance.menuIttecls.Enabled = True

        '作業領域の最大値を同期
        ItteKNUMAX = ItteKNUM
        ItteONUMAX = ItteONUM
        ItteCNUMAX = ItteCNUM
        ItteRNUMAX = ItteRNUM
        ItteLNUMAX = ItteLNUM
        ItteTNUMAX = ItteTNUM
        ItteSNUMAX = ItteSNUM
        ItteJNUMAX = ItteJNUM
        Exit Sub

' Same retry and dialog handling as in sItteK.
err_:   '作業領域を超えた場合
        errCnt += 1
        If errCnt < 5 Then Resume '繰り返し実行(4回まで)
        If mMflg = 0 Then
            Select Case MessageBox.Show(mdi2020.Instance, "メモリ不足で一手戻しの記憶領域が確保できません。古い手順を無効にしますか？　「いいえ」で再実行します。", "作業領域が不足しました", System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Error)
                Case System.Windows.Forms.DialogResult.Yes
                    errCnt = 0
                    i = 1
                    mMflg = 1
                    Resume Next
                Case System.Windows.Forms.DialogResult.No
                    errCnt = 0
                    Resume
                Case Else
                    Exit Sub
            End Select
        End If
        errCnt = 0
        i = 1
        Resume Next

    End Sub

    '選択肢を作業領域へコピー
    Public Sub sItteOWK()
        ' Fills wkItteO from the live options. Initialize makes sure gintOPTKam is 4 by 101, and
        ' the loop then copies rows 0 to 3 and columns 0 to 100 element by element, so the live
        ' gintOPTKam must have at least those bounds; the two other arrays are cloned.
        Dim i As Integer

        '選択肢を作業領域へコピー
        wkItteO.Initialize()
        wkItteO.TesuCNT = TesuCNT
        wkItteO.gintOPTKamMAX = gintOPTKamMAX
        wkItteO.gintOPTAfterTEMAX = gintOPTAfterTEMAX
        wkItteO.gintOPTAfterCLMAX = gintOPTAfterCLMAX
        For i = 0 To 100
            wkItteO.gintOPTKam(0, i) = gintOPTKam(0, i)
            wkItteO.gintOPTKam(1, i) = gintOPTKam(1, i)
            wkItteO.gintOPTKam(2, i) = gintOPTKam(2, i)
            wkItteO.gintOPTKam(3, i) = gintOPTKam(3, i)
        Next
        wkItteO.gintOPTAfterTEs = gintOPTAfterTEs.Clone
        wkItteO.gintOPTAfterCLs = gintOPTAfterCLs.Clone
        wkItteO.gintSIKO = gintSIKO
        wkItteO.gintABC = gintABC
        wkItteO.gintONAJI = gintONAJI
        wkItteO.gintOBIFLG = gintOBIFLG
        wkItteO.gintOPTMAX = gintOPTMAX
        wkItteO.gintOPTREN = gintOPTREN
        wkItteO.gintOPTRENBRK = gintOPTRENBRK
        wkItteO.gintOPTDBLV = gintOPTDBLV
        wkItteO.gintOPTGOZEN = gintOPTGOZEN
        wkItteO.gintOPTYOKO = gintOPTYOKO
        wkItteO.gintTCLSRen = gintTCLSRen
        wkItteO.gintOPTMASK.iNM = gintMASK.iNM.Clone
    End Sub


    'クラスが変わった

    Public Sub sItteC(ByVal cNO As Integer)
        ' Records class data at the current step. cNO = 0, or any negative number clamped to 0,
        ' snapshots every class 1 to gintClass as consecutive records sharing one TesuCNT, with
        ' iNum holding the class number; a positive cNO records only that class. Each record also
        ' stores gintClass at recording time, which the swap routines use to resize the live
        ' arrays.
        Dim i As Integer
        Dim j As Integer
        Static errCnt As Integer

        gintUpdateFlg = 1
        ' Change counter cycled through 1 to 10000; it is bumped before the recording guard, so it
        ' changes even when no record is written.
        CCHGFlg3 += 1 : If CCHGFlg3 > 10000 Then CCHGFlg3 = 1
        On Error GoTo err_

        If gintItteFLG = 0 Or gintModeFLG = 1 Then Exit Sub
        If gintItteFLG = 2 Then
            If GBoolCancelCLEAR = False Then
                If ItteCNUM > ItteCMAX Then
                    sItteCLEAR()
                End If
            End If
        End If
        ' A negative number is treated as a request for all classes.
        If cNO < 0 Then cNO = 0
        ItteCountMAX = ItteCount
        TesuCNTMAX = TesuCNT
        Do
            i = 0
            If cNO = 0 Then
                ' A full snapshot reserves gintClass slots at once: with ItteCNUM = 12 and
                ' gintClass = 30 the arrays become 0 to 42 and records are written to 13 through
                ' 42 below.
                ReDim Preserve ItteC(ItteCNUM + gintClass)
                ReDim Preserve ItteC1(ItteCNUM + gintClass)
                ' Only slots whose nested arrays are still Nothing, the state of slots ReDim has
                ' just added, are initialized, so existing records keep their contents.
                For j = 0 To ItteCNUM + gintClass
                    If ItteC(j).Class_Renamed.iOPT.iNM Is Nothing Then ItteC(j).Initialize()
                    If ItteC1(j).DDHH Is Nothing Then ItteC1(j).Initialize()
                Next
            Else
                '作業領域を1件増加
                ReDim Preserve ItteC(ItteCNUM + 1)
                ReDim Preserve ItteC1(ItteCNUM + 1)
                For j = 0 To ItteCNUM + 1
                    If ItteC(j).Class_Renamed.iOPT.iNM Is Nothing Then ItteC(j).Initialize()
                    If ItteC1(j).DDHH Is Nothing Then ItteC1(j).Initialize()
                Next
            End If
            If i = 1 Then sItteCLEAR()
        Loop Until i = 0

        ' One record per class is written after the cursor advances; Clones on Class_Renamed(j)
        ' and InClass2020(j) gives each record its own copy.
        If cNO = 0 Then
            For j = 1 To gintClass
                ItteCNUM += 1
                'ItteCの末尾に記録
                ItteC(ItteCNUM).TesuCNT = TesuCNT
                ItteC(ItteCNUM).gintClass = gintClass
                ItteC(ItteCNUM).iNum = j
                ItteC(ItteCNUM).Class_Renamed = Class_Renamed(j).Clones
                ItteC1(ItteCNUM) = InClass2020(j).Clones
            Next
        Else
            ItteCNUM += 1
            'ItteCの末尾に記録
            ItteC(ItteCNUM).TesuCNT = TesuCNT
            ItteC(ItteCNUM).gintClass = gintClass
            ItteC(ItteCNUM).iNum = cNO
            ' A class number above gintClass still gets a record with its number and the current
            ' count, but no class data is copied into it.
            If cNO <= gintClass Then
                ItteC(ItteCNUM).Class_Renamed = Class_Renamed(cNO).Clones
                ItteC1(ItteCNUM) = InClass2020(cNO).Clones
            End If
        End If

        mdi2020.Instance.menuItteModosi.Enabled = True
        mdi2020.Instance.menuIttecls.Enabled = True

        '作業領域の最大値を同期
        ItteKNUMAX = ItteKNUM
        ItteONUMAX = ItteONUM
        ItteCNUMAX = ItteCNUM
        ItteRNUMAX = ItteRNUM
        ItteLNUMAX = ItteLNUM
        ItteTNUMAX = ItteTNUM
        ItteSNUMAX = ItteSNUM
        ItteJNUMAX = ItteJNUM
        Exit Sub

' Same retry and dialog handling as in sItteK.
err_:   '作業領域を超えた場合
        errCnt += 1
        If errCnt < 5 Then Resume '繰り返し実行(4回まで)
        If mMflg = 0 Then
            Select Case MessageBox.Show(mdi2020.Instance, "メモリ不足で一手戻しの記憶領域が確保できません。古い手順を無効にしますか？　「いいえ」で再実行します。", "作業領域が不足しました", System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Error)
                Case System.Windows.Forms.DialogResult.Yes
                    errCnt = 0
                    i = 1
                    mMflg = 1
                    Resume Next
                Case System.Windows.Forms.DialogResult.No
                    errCnt = 0
                    Resume
                Case Else
                    Exit Sub
            End Select
        End If
        errCnt = 0
        i = 1
        Resume Next

    End Sub

    'クラスを作業領域へコピー
    Public Sub sItteCWK(ByVal cNO As Integer, ByVal ExtraGint As Integer)

        'クラスを作業領域へコピー
        wkItteC.TesuCNT = TesuCNT
        ' Saves the live class cNO and its IN data into the scratch copies before sItteModosi or
        ' sItteModosiUndo overwrite them. Data is copied only when cNO is at most ExtraGint + 1;
        ' otherwise only the header fields change and wkItteC keeps the class data of its previous
        ' use.
        wkItteC.iNum = cNO
        wkItteC.gintClass = gintClass
        ' The swap routines keep the live class array one slot longer than the count passed here,
        ' so index ExtraGint + 1 can be read.
        If cNO <= ExtraGint + 1 Then
            wkItteC.Class_Renamed = tClaClones(Class_Renamed(cNO))
            wkItteC1 = tINClones(InClass2020(cNO))
        End If
    End Sub

    '部屋が変わった

    Public Sub sItteR(ByVal rNO As Integer)
        ' Records room data exactly as sItteC does for classes, using RCHGFlg3, gintRoom, Room and
        ' InRoom2020.
        Dim i As Integer
        Dim j As Integer
        Static errCnt As Integer

        gintUpdateFlg = 1
        RCHGFlg3 += 1 : If RCHGFlg3 > 10000 Then RCHGFlg3 = 1
        On Error GoTo err_

        If gintItteFLG = 0 Or gintModeFLG = 1 Then Exit Sub
        If gintItteFLG = 2 Then
            If GBoolCancelCLEAR = False Then
                If ItteRNUM > ItteRMAX Then
                    sItteCLEAR()
                End If
            End If
        End If

        If rNO < 0 Then rNO = 0
        ItteCountMAX = ItteCount
        TesuCNTMAX = TesuCNT
        Do
            i = 0
            If rNO = 0 Then
                ReDim Preserve ItteR(ItteRNUM + gintRoom) '作業領域を1件増加
                ReDim Preserve ItteR1(ItteRNUM + gintRoom) '作業領域を1件増加
            Else
                ReDim Preserve ItteR(ItteRNUM + 1) '作業領域を1件増加
                ReDim Preserve ItteR1(ItteRNUM + 1) '作業領域を1件増加
            End If
            ' The scan runs over the whole array by its Length; the Nothing test again leaves
            ' existing records untouched.
            For j = 0 To ItteR.Length - 1
                If ItteR(j).Room.iOPT.iNM Is Nothing Then ItteR(j).Initialize() '作業領域を初期化
                If ItteR1(j).DDHH Is Nothing Then ItteR1(j).Initialize() '作業領域を初期化
            Next
            If i = 1 Then sItteCLEAR()
        Loop Until i = 0

        If rNO = 0 Then
            For j = 1 To gintRoom
                ItteRNUM += 1
                'ItteRの末尾に記録
                ItteR(ItteRNUM).TesuCNT = TesuCNT
                ItteR(ItteRNUM).gintRoom = gintRoom
                ItteR(ItteRNUM).iNum = j
                ItteR(ItteRNUM).Room = tClaClones(Room(j))
                ItteR1(ItteRNUM) = tINClones(InRoom2020(j))
            Next
        Else
            ItteRNUM += 1
            'ItteRの末尾に記録
            ItteR(ItteRNUM).TesuCNT = TesuCNT
            ItteR(ItteRNUM).gintRoom = gintRoom
            ItteR(ItteRNUM).iNum = rNO
            If rNO <= gintRoom Then
                ItteR(ItteRNUM).Room = tClaClones(Room(rNO))
                ItteR1(ItteRNUM) = tINClones(InRoom2020(rNO))
            End If
        End If

        mdi2020.Instance.menuItteModosi.Enabled = True
        mdi2020.Instance.menuIttecls.Enabled = True

        '作業領域の最大値を同期
        ItteKNUMAX = ItteKNUM
        ItteONUMAX = ItteONUM
        ItteCNUMAX = ItteCNUM
        ItteRNUMAX = ItteRNUM
        ItteLNUMAX = ItteLNUM
        ItteTNUMAX = ItteTNUM
        ItteSNUMAX = ItteSNUM
        ItteJNUMAX = ItteJNUM
        Exit Sub

' Same retry and dialog handling as in sItteK.
err_:   '作業領域を超えた場合
        errCnt += 1
        If errCnt < 5 Then Resume '繰り返し実行(4回まで)
        If mMflg = 0 Then
            Select Case MessageBox.Show(mdi2020.Instance, "メモリ不足で一手戻しの記憶領域が確保できません。古い手順を無効にしますか？　「いいえ」で再実行します。", "作業領域が不足しました", System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Error)
                Case System.Windows.Forms.DialogResult.Yes
                    errCnt = 0
                    i = 1
                    mMflg = 1
                    Resume Next
                Case System.Windows.Forms.DialogResult.No
                    errCnt = 0
                    Resume
                Case Else
                    Exit Sub
            End Select
        End If
        errCnt = 0
        i = 1
        Resume Next

    End Sub

    '部屋を作業領域へコピー
    Public Sub sItteRWK(ByVal rNO As Integer, Optional ByVal ExtraGint As Integer = -1)

        '部屋を作業領域へコピー
        wkItteR.TesuCNT = TesuCNT
        ' Room counterpart of sItteCWK. ExtraGint defaults to -1, so a call without it copies room
        ' data only when rNO is 0 or below.
        wkItteR.gintRoom = gintRoom
        wkItteR.iNum = rNO
        If rNO <= ExtraGint + 1 Then
            wkItteR.Room = tClaClones(Room(rNO))
            wkItteR1 = tINClones(InRoom2020(rNO))
        End If
    End Sub


    '授業が変わった

    Public Sub sItteL(ByVal lNO As Integer)
        ' Records lesson data as sItteC does for classes; bulk snapshots copy Lesson(j) through
        ' its Clones method and single ones through tLesClones.
        Dim i As Integer
        Dim j As Integer
        Static errCnt As Integer

        gintUpdateFlg = 1
        LCHGFlg3 += 1 : If LCHGFlg3 > 10000 Then LCHGFlg3 = 1
        On Error GoTo err_

        If gintItteFLG = 0 Or gintModeFLG = 1 Then Exit Sub
        If gintItteFLG = 2 Then
            If GBoolCancelCLEAR = False Then
                If ItteLNUM > ItteLMAX Then
                    sItteCLEAR()
                End If
            End If
        End If

        If lNO < 0 Then lNO = 0
        ItteCountMAX = ItteCount
        TesuCNTMAX = TesuCNT
        Do
            i = 0
            If lNO = 0 Then
                ReDim Preserve ItteL(ItteLNUM + gintLesson) '作業領域を1件増加
                ReDim Preserve ItteL1(ItteLNUM + gintLesson) '作業領域を1件増加
            Else
                ReDim Preserve ItteL(ItteLNUM + 1) '作業領域を1件増加
                ReDim Preserve ItteL1(ItteLNUM + 1) '作業領域を1件増加
            End If
            For j = 0 To ItteL.Length - 1
                If ItteL(j).Lesson.iOPT.iNM Is Nothing Then ItteL(j).Initialize() '作業領域を初期化
                If ItteL1(j).DDHH Is Nothing Then ItteL1(j).Initialize() '作業領域を初期化
            Next
            If i = 1 Then sItteCLEAR()
        Loop Until i = 0

        If lNO = 0 Then
            For j = 1 To gintLesson
                ItteLNUM += 1
                'ItteLの末尾に記録
                ItteL(ItteLNUM).TesuCNT = TesuCNT
                ItteL(ItteLNUM).gintLesson = gintLesson
                ItteL(ItteLNUM).iNum = j
                ItteL(ItteLNUM).Lesson = Lesson(j).Clones
                ItteL1(ItteLNUM) = tINClones(InLesson2020(j))
            Next
        Else
            ItteLNUM += 1
            'ItteLの末尾に記録
            ItteL(ItteLNUM).TesuCNT = TesuCNT
            ItteL(ItteLNUM).gintLesson = gintLesson
            ItteL(ItteLNUM).iNum = lNO
            If lNO <= gintLesson Then
                ItteL(ItteLNUM).Lesson = tLesClones(Lesson(lNO))
                ItteL1(ItteLNUM) = tINClones(InLesson2020(lNO))
            End If
        End If

        mdi2020.Instance.menuItteModosi.Enabled = True
        mdi2020.Instance.menuIttecls.Enabled = True

        '作業領域の最大値を同期
        ItteKNUMAX = ItteKNUM
        ItteONUMAX = ItteONUM
        ItteCNUMAX = ItteCNUM
        ItteRNUMAX = ItteRNUM
        ItteLNUMAX = ItteLNUM
        ItteTNUMAX = ItteTNUM
        ItteSNUMAX = ItteSNUM
        ItteJNUMAX = ItteJNUM
        Exit Sub

' Same retry and dialog handling as in sItteK.
err_:   '作業領域を超えた場合
        errCnt += 1
        If errCnt < 5 Then Resume '繰り返し実行(4回まで)
        If mMflg = 0 Then
            Select Case MessageBox.Show(mdi2020.Instance, "メモリ不足で一手戻しの記憶領域が確保できません。古い手順を無効にしますか？　「いいえ」で再実行します。", "作業領域が不足しました", System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Error)
                Case System.Windows.Forms.DialogResult.Yes
                    errCnt = 0
                    i = 1
                    mMflg = 1
                    Resume Next
                Case System.Windows.Forms.DialogResult.No
                    errCnt = 0
                    Resume
                Case Else
                    Exit Sub
            End Select
        End If
        errCnt = 0
        i = 1
        Resume Next

    End Sub

    '授業を作業領域へコピー
    Public Sub sItteLWK(ByVal lNO As Integer, Optional ByVal ExtraGint As Integer = -1)

        '授業を作業領域へコピー
        wkItteL.TesuCNT = TesuCNT
        ' Lesson counterpart of sItteCWK, copying through tLesClones and tINClones.
        wkItteL.gintLesson = gintLesson
        wkItteL.iNum = lNO
        If lNO <= ExtraGint + 1 Then
            wkItteL.Lesson = tLesClones(Lesson(lNO))
            wkItteL1 = tINClones(InLesson2020(lNO))
        End If
    End Sub


    '教師が変わった

    Public Sub sItteT(ByVal tNO As Integer)
        ' Records teacher data as sItteC does for classes, using TCHGFlg3, gintTeach, Teach and
        ' InTeach2020.
        Dim i As Integer
        Dim j As Integer
        Static errCnt As Integer

        gintUpdateFlg = 1
        TCHGFlg3 += 1 : If TCHGFlg3 > 10000 Then TCHGFlg3 = 1
        On Error GoTo err_

        If gintItteFLG = 0 Or gintModeFLG = 1 Then Exit Sub

        If gintItteFLG = 2 Then
            If GBoolCancelCLEAR = False Then
                If ItteTNUM > ItteTMAX Then
                    sItteCLEAR()
                End If
            End If
        End If

        If tNO < 0 Then tNO = 0
        ItteCountMAX = ItteCount
        TesuCNTMAX = TesuCNT
        Do
            i = 0
            If tNO = 0 Then
                ReDim Preserve ItteT(ItteTNUM + gintTeach) '作業領域を1件増加
                ReDim Preserve ItteT1(ItteTNUM + gintTeach) '作業領域を1件増加
            Else
                ReDim Preserve ItteT(ItteTNUM + 1) '作業領域を1件増加
                ReDim Preserve ItteT1(ItteTNUM + 1) '作業領域を1件増加
            End If
            For j = 0 To ItteT.Length - 1
                If ItteT(j).Teach.iOPT.iNM Is Nothing Then ItteT(j).Initialize() '作業領域を初期化
                If ItteT1(j).DDHH Is Nothing Then ItteT1(j).Initialize() '作業領域を初期化
            Next
            If i = 1 Then sItteCLEAR()
        Loop Until i = 0

        If tNO = 0 Then
            For j = 1 To gintTeach
                ItteTNUM += 1
                'ItteTの末尾に記録
                ItteT(ItteTNUM).TesuCNT = TesuCNT
                ItteT(ItteTNUM).gintTeach = gintTeach
                ItteT(ItteTNUM).iNum = j
                ItteT(ItteTNUM).Teach = Teach(j).Clones
                ItteT1(ItteTNUM) = tINClones(InTeach2020(j))
            Next
        Else
            ItteTNUM += 1
            'ItteTの末尾に記録
            ItteT(ItteTNUM).TesuCNT = TesuCNT
            ItteT(ItteTNUM).gintTeach = gintTeach
            ItteT(ItteTNUM).iNum = tNO
            If tNO <= gintTeach Then
                ItteT(ItteTNUM).Teach = Teach(tNO).Clones
                ItteT1(ItteTNUM) = tINClones(InTeach2020(tNO))
            End If
        End If

        mdi2020.Instance.menuItteModosi.Enabled = True
        mdi2020.Instance.menuIttecls.Enabled = True

        '作業領域の最大値を同期
        ItteKNUMAX = ItteKNUM
        ItteONUMAX = ItteONUM
        ItteCNUMAX = ItteCNUM
        ItteRNUMAX = ItteRNUM
        ItteLNUMAX = ItteLNUM
        ItteTNUMAX = ItteTNUM
        ItteSNUMAX = ItteSNUM
        ItteJNUMAX = ItteJNUM
        Exit Sub

' Same retry and dialog handling as in sItteK.
err_:   '作業領域を超えた場合
        errCnt += 1
        If errCnt < 5 Then Resume '繰り返し実行(4回まで)
        If mMflg = 0 Then
            Select Case MessageBox.Show(mdi2020.Instance, "メモリ不足で一手戻しの記憶領域が確保できません。古い手順を無効にしますか？　「いいえ」で再実行します。", "作業領域が不足しました", System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Error)
                Case System.Windows.Forms.DialogResult.Yes
                    errCnt = 0
                    i = 1
                    mMflg = 1
                    Resume Next
                Case System.Windows.Forms.DialogResult.No
                    errCnt = 0
                    Resume
                Case Else
                    Exit Sub
            End Select
        End If
        errCnt = 0
        i = 1
        Resume Next

    End Sub

    '教師を作業領域へコピー
    Public Sub sItteTWK(ByVal tNO As Integer, Optional ByVal ExtraGint As Integer = -1)

        '教師を作業領域へコピー
        wkItteT1.Initialize()
        ' Teacher counterpart of sItteCWK. wkItteT1 is initialized first, so when tNO is above
        ' ExtraGint + 1 the IN scratch is freshly initialized rather than left from an earlier
        ' call, while wkItteT.Teach keeps its earlier value.
        wkItteT.TesuCNT = TesuCNT
        wkItteT.gintTeach = gintTeach
        wkItteT.iNum = tNO
        If tNO <= ExtraGint + 1 Then
            wkItteT.Teach = Teach(tNO).Clones
            wkItteT1 = tINClones(InTeach2020(tNO))
        End If
    End Sub


    '生かし受講生徒が変わった

    Public Sub sItteS(ByVal SNo As Integer)
        ' Records free-choice course entries: SNo = 0 snapshots all gintSJyugyo entries and a
        ' positive SNo a single entry. There is no IN array and no change counter for this table.
        Dim i As Integer
        Dim j As Integer
        Static errCnt As Integer

        gintUpdateFlg = 1
        On Error GoTo err_

        If gintItteFLG = 0 Or gintModeFLG = 1 Then Exit Sub
        If gintItteFLG = 2 Then
            If GBoolCancelCLEAR = False Then
                If ItteSNUM > ItteSMAX Then
                    sItteCLEAR()
                End If
            End If
        End If

        If SNo < 0 Then SNo = 0
        ItteCountMAX = ItteCount
        TesuCNTMAX = TesuCNT
        Do
            i = 0
            If SNo = 0 Then
                ReDim Preserve ItteS(ItteSNUM + gintSJyugyo) '作業領域を1件増加
                For j = ItteSNUM To ItteSNUM + gintSJyugyo
                    ItteS(j).Initialize() '作業領域を初期化
                Next
            Else
                ReDim Preserve ItteS(ItteSNUM + 1) '作業領域を1件増加
                For j = ItteSNUM To ItteSNUM + 1
                    ItteS(j).Initialize() '作業領域を初期化
                Next
            End If
            If i = 1 Then sItteCLEAR()
        Loop Until i = 0

        If SNo = 0 Then
            For j = 1 To gintSJyugyo
                ItteSNUM += 1
                'ItteSの末尾に記録
                ItteS(ItteSNUM).TesuCNT = TesuCNT
                ItteS(ItteSNUM).gintSJyugyo = gintSJyugyo
                ItteS(ItteSNUM).iNum = j
                ItteS(ItteSNUM).Sentaku = Sentaku(j).Clones
            Next
        Else
            ItteSNUM += 1
            'ItteSの末尾に記録
            ItteS(ItteSNUM).TesuCNT = TesuCNT
            ItteS(ItteSNUM).gintSJyugyo = gintSJyugyo
            ItteS(ItteSNUM).iNum = SNo
            If SNo <= gintSJyugyo Then
                ItteS(ItteSNUM).Sentaku = Sentaku(SNo).Clones
            End If
        End If

        mdi2020.Instance.menuItteModosi.Enabled = True
        mdi2020.Instance.menuIttecls.Enabled = True

        '作業領域の最大値を同期
        ItteKNUMAX = ItteKNUM
        ItteONUMAX = ItteONUM
        ItteCNUMAX = ItteCNUM
        ItteRNUMAX = ItteRNUM
        ItteLNUMAX = ItteLNUM
        ItteTNUMAX = ItteTNUM
        ItteSNUMAX = ItteSNUM
        ItteJNUMAX = ItteJNUM
        Exit Sub

' Same retry and dialog handling as in sItteK.
err_:   '作業領域を超えた場合
        errCnt += 1
        If errCnt < 5 Then Resume '繰り返し実行(4回まで)
        If mMflg = 0 Then
            Select Case MessageBox.Show(mdi2020.Instance, "メモリ不足で一手戻しの記憶領域が確保できません。古い手順を無効にしますか？　「いいえ」で再実行します。", "作業領域が不足しました", System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Error)
                Case System.Windows.Forms.DialogResult.Yes
                    errCnt = 0
                    i = 1
                    mMflg = 1
                    Resume Next
                Case System.Windows.Forms.DialogResult.No
                    errCnt = 0
                    Resume
                Case Else
                    Exit Sub
            End Select
        End If
        errCnt = 0
        i = 1
        Resume Next

    End Sub

    '生かし受講生徒を作業領域へコピー
    Public Sub sItteSWK(ByVal SNo As Integer, Optional ByVal ExtraGint As Integer = -1)
        ' Rebuilds wkItteS as one fresh element holding the live entry SNo; the entry data is
        ' copied only when SNo is at most ExtraGint + 1, otherwise Sentaku stays as Initialize
        ' left it.
        ReDim wkItteS(0)
        wkItteS(0).Initialize()
        wkItteS(0).TesuCNT = TesuCNT
        wkItteS(0).gintSJyugyo = gintSJyugyo
        wkItteS(0).iNum = SNo
        If SNo <= ExtraGint + 1 Then
            wkItteS(0).Sentaku = Sentaku(SNo).Clones
        End If
    End Sub


    '生かし授業群が変わった

    Public Sub sItteJ(ByVal JNO As Integer)
        ' Records course-group entries the same way sItteS handles free-choice entries; here only
        ' slots whose JUGYO.iOPT is Nothing are initialized, so existing records keep their
        ' contents.
        Dim i As Integer
        Dim j As Integer
        Static errCnt As Integer

        gintUpdateFlg = 1
        On Error GoTo err_

        If gintItteFLG = 0 Or gintModeFLG = 1 Then Exit Sub
        If gintItteFLG = 2 Then
            If GBoolCancelCLEAR = False Then
                If ItteJNUM > ItteJMAX Then
                    sItteCLEAR()
                End If
            End If
        End If

        If JNO < 0 Then JNO = 0
        ItteCountMAX = ItteCount
        TesuCNTMAX = TesuCNT
        Do
            i = 0
            If JNO = 0 Then
                ReDim Preserve ItteJ(ItteJNUM + gintJyugyo) '作業領域を1件増加
                For j = ItteJNUM To ItteJNUM + gintJyugyo
                    If ItteJ(j).JUGYO.iOPT Is Nothing Then ItteJ(j).Initialize() '作業領域を初期化
                Next
            Else
                ReDim Preserve ItteJ(ItteJNUM + 1) '作業領域を1件増加
                For j = ItteJNUM To ItteJNUM + 1
                    If ItteJ(j).JUGYO.iOPT Is Nothing Then ItteJ(j).Initialize() '作業領域を初期化
                Next
            End If
            If i = 1 Then sItteCLEAR()
        Loop Until i = 0

        If JNO = 0 Then
            For j = 1 To gintJyugyo
                ItteJNUM += 1
                'ItteJの末尾に記録
                ItteJ(ItteJNUM).TesuCNT = TesuCNT
                ItteJ(ItteJNUM).gintJyugyo = gintJyugyo
                ItteJ(ItteJNUM).iNum = j
                ItteJ(ItteJNUM).JUGYO = tJYUGYOClones(JUGYO(j))
            Next
        Else
            ItteJNUM += 1
            'ItteJの末尾に記録
            ItteJ(ItteJNUM).TesuCNT = TesuCNT
            ItteJ(ItteJNUM).gintJyugyo = gintJyugyo
            ItteJ(ItteJNUM).iNum = JNO
            If JNO <= gintJyugyo Then
                ItteJ(ItteJNUM).JUGYO = tJYUGYOClones(JUGYO(JNO))
            End If
        End If

        mdi2020.Instance.menuItteModosi.Enabled = True
        mdi2020.Instance.menuIttecls.Enabled = True

        '作業領域の最大値を同期
        ItteKNUMAX = ItteKNUM
        ItteONUMAX = ItteONUM
        ItteCNUMAX = ItteCNUM
        ItteRNUMAX = ItteRNUM
        ItteLNUMAX = ItteLNUM
        ItteTNUMAX = ItteTNUM
        ItteSNUMAX = ItteSNUM
        ItteJNUMAX = ItteJNUM
        Exit Sub

' Same retry and dialog handling as in sItteK.
err_:   '作業領域を超えた場合
        errCnt += 1
        If errCnt < 5 Then Resume '繰り返し実行(4回まで)
        If mMflg = 0 Then
            Select Case MessageBox.Show(mdi2020.Instance, "メモリ不足で一手戻しの記憶領域が確保できません。古い手順を無効にしますか？　「いいえ」で再実行します。", "作業領域が不足しました", System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Error)
                Case System.Windows.Forms.DialogResult.Yes
                    errCnt = 0
                    i = 1
                    mMflg = 1
                    Resume Next
                Case System.Windows.Forms.DialogResult.No
                    errCnt = 0
                    Resume
                Case Else
                    Exit Sub
            End Select
        End If
        errCnt = 0
        i = 1
        Resume Next

    End Sub

    '生かし授業群を作業領域へコピー
    Public Sub sItteJWK(ByVal JNO As Integer, Optional ByVal ExtraGint As Integer = -1)
        ' Like sItteSWK, except that JNO must also be above 0, so entry 0 of JUGYO is never
        ' copied.
        ReDim wkItteJ(0)
        wkItteJ(0).Initialize()
        wkItteJ(0).TesuCNT = TesuCNT
        wkItteJ(0).gintJyugyo = gintJyugyo
        wkItteJ(0).iNum = JNO
        ' With the default ExtraGint of -1 no JNO passes both tests, so the data is copied only
        ' when a count is passed.
        If JNO <= ExtraGint + 1 And JNO > 0 Then
            wkItteJ(0).JUGYO = tJYUGYOClones(JUGYO(JNO))
        End If
    End Sub

    ''' <summary>
    ''' Shrinks the history. With gintItteFLG = 0 it rebuilds every record table as eleven
    ''' initialized slots and zeroes the step counter, the undo count and all cursors; otherwise it
    ''' drops the oldest undoable step, or returns at once when ItteCount is already 0. On every
    ''' path that does not return early, the redo range is closed, each NUMAX is synced and both
    ''' menu items end up disabled.
    ''' </summary>
    Public Sub sItteCLEAR()

        Dim idx As Integer
        Dim idx2 As Integer
        Dim i As Integer
        Dim j As Integer
        Dim cnt As Integer = 0

        ' With recording off the history is rebuilt from nothing instead of being trimmed.
        If gintItteFLG = 0 Then
            '先読みテーブルの初期化
            cnt = 1
            ' Step numbering restarts from 0 for the next record.
            TesuCNT = 0
            ItteCount = 0
            ' Eleven slots, 0 to 10, give the recorders an initialized array to extend with ReDim
            ' Preserve.
            ReDim ItteK(10)
            ReDim ItteO(10)
            ReDim ItteC(10)
            ReDim ItteC1(10)
            ReDim ItteR(10)
            ReDim ItteR1(10)
            ReDim ItteL(10)
            ReDim ItteL1(10)
            ReDim ItteT(10)
            ReDim ItteT1(10)
            ReDim ItteJ(10)
            ReDim ItteS(10)
            For i = 0 To 10
                ItteK(i).Initialize()
                ItteO(i).Initialize()
                ItteC(i).Initialize()
                ItteC1(i).Initialize()
                ItteR(i).Initialize()
                ItteR1(i).Initialize()
                ItteL(i).Initialize()
                ItteL1(i).Initialize()
                ItteT(i).Initialize()
                ItteT1(i).Initialize()
                ItteJ(i).Initialize()
                ItteS(i).Initialize()
            Next
            ' All cursors return to 0, so the first new record in any table lands in slot 1.
            ItteKNUM = 0
            ItteONUM = 0
            ItteCNUM = 0
            ItteRNUM = 0
            ItteLNUM = 0
            ItteTNUM = 0
            ItteSNUM = 0
            ItteJNUM = 0
        Else
            '正規登録モードの場合は、単純に手戻しを無効化する
            If ItteCount > 0 Then ItteCount -= 1 : ItteCountMAX -= 1 : cnt = 1 Else Exit Sub
            '記録テーブルの初期化（最新データで上書く）
            '基本情報が変わっていた場合---------------------------------

            idx = TesuCNT - ItteCount
            ' ItteCount and ItteCountMAX have just been lowered by one; idx is the newest step
            ' that can no longer be undone, and records stamped with idx or less are discarded.
            ' Example: TesuCNT = 10 and ItteCount 5 lowered to 4 give idx = 6, so steps 7 to 10
            ' stay undoable and only their records remain.
            If ItteKNUM > 0 Then
                idx2 = 0
                ' idx2 ends on the first record newer than idx; when none is newer it ends on the
                ' last record, which is the only one kept.
                For i = 1 To ItteKNUM
                    idx2 = i
                    If ItteK(i).TesuCNT > idx Then Exit For
                Next
                If idx2 > 0 Then
                    ' Compacts the kept records to start at slot 1 by copying forward; the
                    ' destination is never ahead of the source, so nothing is overwritten before
                    ' it is read. Example: ItteKNUM = 8 and idx2 = 3 move slots 3 to 8 into 1 to 6
                    ' and the cursor becomes 6.
                    For i = idx2 To ItteKNUM
                        ItteK(i - idx2 + 1) = ItteKIHONTBLClones(ItteK(i))
                    Next
                    ItteKNUM = ItteKNUM - idx2 + 1
                    ' The array is cut to the new cursor, and any slot whose gintGakko is Nothing
                    ' is initialized.
                    ReDim Preserve ItteK(ItteKNUM)
                    For j = 0 To ItteKNUM
                        If ItteK(j).gintGakko Is Nothing Then ItteK(j).Initialize()
                    Next
                    cnt = 0
                End If
            End If

            '選択肢が変わっていた場合---------------------------------
            If ItteONUM > 0 Then
                ' Option records are trimmed the same way; a slot with a Nothing gintOPTKam is
                ' reinitialized.
                idx2 = 0
                For i = 1 To ItteONUM
                    idx2 = i
                    If ItteO(i).TesuCNT > idx Then Exit For
                Next
                If idx2 > 0 Then
                    For i = idx2 To ItteONUM
                        ItteO(i - idx2 + 1) = ItteOPTTBLClones(ItteO(i))
                    Next
                    ItteONUM = ItteONUM - idx2 + 1
                    ReDim Preserve ItteO(ItteONUM)
                    For j = 0 To ItteONUM
                        If ItteO(j).gintOPTKam Is Nothing Then ItteO(j).Initialize()
                    Next
                    cnt = 0
                End If
            End If


            'クラスが変わっていた場合---------------------------------
            If ItteCNUM > 0 Then
                ' Class records and their IN data are moved and truncated together so their
                ' indexes stay paired; rooms, lessons and teachers below follow the same pattern.
                idx2 = 0
                For i = 1 To ItteCNUM
                    idx2 = i
                    If ItteC(i).TesuCNT > idx Then Exit For
                Next
                '対象クラスが存在していた場合'------------------------
                If idx2 > 0 Then
                    'クラス情報に別のクラスを上書く
                    For i = idx2 To ItteCNUM
                        ItteC(i - idx2 + 1) = ItteClassTBLClones(ItteC(i))
                        ItteC1(i - idx2 + 1) = tINClones(ItteC1(i))
                    Next
                    'クラスポインタを手戻し数分、減らす
                    ItteCNUM = ItteCNUM - idx2 + 1
                    ReDim Preserve ItteC(ItteCNUM)
                    ReDim Preserve ItteC1(ItteCNUM)
                    For j = 0 To ItteCNUM
                        If ItteC(j).Class_Renamed.iOPT.iNM Is Nothing Then ItteC(j).Initialize()
                        If ItteC1(j).DDHH Is Nothing Then ItteC1(j).Initialize()
                    Next
                    cnt = 0
                End If
            End If
            '教室が変わっていた場合---------------------------------
            If ItteRNUM > 0 Then
                idx2 = 0
                For i = 1 To ItteRNUM
                    idx2 = i
                    If ItteR(i).TesuCNT > idx Then Exit For
                Next
                '対象教室が存在していた場合'------------------------
                If idx2 > 0 Then
                    For i = idx2 To ItteRNUM
                        ItteR(i - idx2 + 1) = ItteRoomTBLClones(ItteR(i))
                        ItteR1(i - idx2 + 1) = tINClones(ItteR1(i))
                    Next
                    ItteRNUM = ItteRNUM - idx2 + 1
                    ReDim Preserve ItteR(ItteRNUM)
                    ReDim Preserve ItteR1(ItteRNUM)
                    For j = 0 To ItteRNUM
                        If ItteR(j).Room.iOPT.iNM Is Nothing Then ItteR(j).Initialize()
                        If ItteR1(j).DDHH Is Nothing Then ItteR1(j).Initialize()
                    Next
                    cnt = 0
                End If
            End If

            '授業が変わっていた場合---------------------------------
            If ItteLNUM > 0 Then
                idx2 = 0
                For i = 1 To ItteLNUM
                    idx2 = i
                    If ItteL(i).TesuCNT > idx Then Exit For
                Next
                '対象授業が存在していた場合'------------------------
                If idx2 > 0 Then
                    For i = idx2 To ItteLNUM
                        ItteL(i - idx2 + 1) = ItteLessonTBLClones(ItteL(i))
                        ItteL1(i - idx2 + 1) = tINClones(ItteL1(i))
                    Next
                    ItteLNUM = ItteLNUM - idx2 + 1
                    ReDim Preserve ItteL(ItteLNUM)
                    ReDim Preserve ItteL1(ItteLNUM)
                    For j = 0 To ItteLNUM
                        If ItteL(j).Lesson.iOPT.iNM Is Nothing Then ItteL(j).Initialize()
                        If ItteL1(j).DDHH Is Nothing Then ItteL1(j).Initialize()
                    Next
                    cnt = 0
                End If
            End If

            '教師が変わっていた場合---------------------------------
            If ItteTNUM > 0 Then
                idx2 = 0
                For i = 1 To ItteTNUM
                    idx2 = i
                    If ItteT(i).TesuCNT > idx Then Exit For
                Next
                '対象教師が存在していた場合'------------------------
                If idx2 > 0 Then
                    For i = idx2 To ItteTNUM
                        ItteT(i - idx2 + 1) = ItteTeachTBLClones(ItteT(i))
                        ItteT1(i - idx2 + 1) = tINClones(ItteT1(i))
                    Next
                    ItteTNUM = ItteTNUM - idx2 + 1
                    ReDim Preserve ItteT(ItteTNUM)
                    ReDim Preserve ItteT1(ItteTNUM)
                    For j = 0 To ItteTNUM
                        If ItteT(j).Teach.iOPT.iNM Is Nothing Then ItteT(j).Initialize()
                        If ItteT1(j).DDHH Is Nothing Then ItteT1(j).Initialize()
                    Next
                    cnt = 0
                End If
            End If

            '生かし受講生徒が変わっていた場合---------------------------------
            If ItteSNUM > 0 Then
                ' Course entries have no IN array, so only the record table itself is compacted.
                idx2 = 0
                For i = 1 To ItteSNUM
                    idx2 = i
                    If ItteS(i).TesuCNT > idx Then Exit For
                Next
                '生かし受講生徒が存在していた場合'------------------------
                If idx2 > 0 Then
                    For i = idx2 To ItteSNUM
                        ItteS(i - idx2 + 1) = ItteSentakuTBLClones(ItteS(i))
                    Next
                    ItteSNUM = ItteSNUM - idx2 + 1
                    ReDim Preserve ItteS(ItteSNUM)
                    For j = 0 To ItteSNUM
                        If ItteS(j).Sentaku.iOPT Is Nothing Then ItteS(j).Initialize()
                    Next
                    cnt = 0
                End If
            End If

            '生かし授業群が変わっていた場合---------------------------------
            If ItteJNUM > 0 Then
                idx2 = 0
                For i = 1 To ItteJNUM
                    idx2 = i
                    If ItteJ(i).TesuCNT > idx Then Exit For
                Next
                '生かし授業群が存在していた場合'------------------------
                If idx2 > 0 Then
                    For i = idx2 To ItteJNUM
                        ItteJ(i - idx2 + 1) = ItteJugyoTBLClones(ItteJ(i))
                    Next
                    ItteJNUM = ItteJNUM - idx2 + 1
                    ReDim Preserve ItteJ(ItteJNUM)
                    For j = 0 To ItteJNUM
                        If ItteJ(j).JUGYO.iOPT Is Nothing Then ItteJ(j).Initialize()
                    Next
                    cnt = 0
                End If
            End If
        End If

        If cnt = 0 Then
            mdi2020.Instance.menuItteModosi.Enabled = True
        Else
            mdi2020.Instance.menuItteModosi.Enabled = False
        End If

        'メニュー操作
        mdi2020.Instance.menuItteModosi.Enabled = False
        mdi2020.Instance.menuIttecls.Enabled = False

        'ITTEレコードの制限数を記録(手戻し増加用）
        TesuCNTMAX = TesuCNT
        ' Whether trimmed or rebuilt, the history has no redo range afterwards, so the maxima and
        ' every NUMAX are brought to the present values.
        ItteCountMAX = ItteCount
        ItteKNUMAX = ItteKNUM
        ItteONUMAX = ItteONUM
        ItteCNUMAX = ItteCNUM
        ItteRNUMAX = ItteRNUM
        ItteLNUMAX = ItteLNUM
        ItteTNUMAX = ItteTNUM
        ItteSNUMAX = ItteSNUM
        ItteJNUMAX = ItteJNUM
        ' Asks the runtime to reclaim the dropped records now, ahead of the ReDim that a recorder
        ' retries after calling this routine.
        System.GC.Collect()
        System.GC.Collect()
    End Sub

    '先読み（ファンクション）------------------------------------
    '先読みを第1手の直前まで戻す
    Public Sub S_ItteModoshiFirst()
        ' Undoes every remaining step with refreshing turned off, then calls sJSSETALL and
        ' sfrmPaintALL once at the end.
        Do While ItteCount > 0
            sItteModosi(False)
        Loop
        sJSSETALL(True)
        sfrmPaintALL()
    End Sub

    '手戻しを最後まで進める
    Public Sub S_ItteModoshiUndoEnd()
        ' Redoes until ItteCount reaches ItteCountMAX, again with one refresh at the end; the loop
        ' depends on each sItteModosiUndo call raising ItteCount.
        Do While ItteCount < ItteCountMAX
            sItteModosiUndo(False)
        Loop
        sJSSETALL(True)
        sfrmPaintALL()
    End Sub

    '一手もどし

    Public Sub sItteModosi(Optional SetAndRepaint As Boolean = True)
        ' Undoes the most recent step. For each table in turn it walks backwards from the cursor
        ' over records stamped with the current TesuCNT; for each it saves the live entity into
        ' the scratch copy, puts the recorded data into the live globals, writes the scratch copy
        ' back into the record and lowers the cursor. The record then holds the post-change state
        ' that sItteModosiUndo swaps back. TesuCNT is lowered only after all tables, since every
        ' walk matches against the step being undone.
        Dim idx As Integer
        Dim idx2 As Integer
        Dim i As Integer
        Dim j As Integer
        Dim intC As Integer
        Dim intR As Integer
        Dim intL As Integer
        Dim intT As Integer
        Dim bunnkatfg As Integer
        Dim bunrui As Integer
        Dim tempD As Integer
        Dim tempH As Integer
        Dim MinCLSFLG As Integer
        Dim wkGintClass As Integer
        Dim wkGintRoom As Integer
        Dim wkGintLesson As Integer
        Dim wkGintTeach As Integer
        Dim ExtraGint As Integer
        Dim cflg As Integer
        Dim jflg As Integer
        Dim Chksgjyugyomae As Integer '直前の生かし授業数
        Dim Chksgjyugyo As Integer
        Dim Chkkd As Integer
        Dim RetBool As Boolean
        Dim SgLessn As Integer
        Dim Sgteach As Integer
        Dim Bf1 As Define2.TblAllJYUGYO
        Dim Af1 As Define2.TblAllJYUGYO
        Dim Bfmax As Integer
        Dim Afmax As Integer
        Dim wkd As Integer
        Dim wkLockByte As Integer

        ' ctg marks that a table's walk swapped at least one record, so the live count is only
        ' changed when something was undone.
        Dim ctg As Boolean = False

        i = 0
        ' Nothing to undo when recording is off or ItteCount is already 0.
        If gintItteFLG = 0 Or ItteCount = 0 Then Exit Sub
        ' BackFLG stays 1 while the undo runs and is set back to 0 at the end.
        BackFLG = 1
        ItteCount -= 1

        If ItteKNUM > 0 Then
            ' And does not short-circuit in Visual Basic, so ItteK(ItteKNUM) is read before the
            ' bound test; the walk stops at slot 0 while TesuCNT is not 0. Example: slots 1 to 5
            ' stamped 1, 1, 2, 3, 3 with TesuCNT = 3 and the cursor at 5: slots 5 and 4 are
            ' swapped, slot 3 (stamp 2) ends the walk, and the cursor stays at 3.
            Do While TesuCNT = ItteK(ItteKNUM).TesuCNT And ItteKNUM >= 0
                ' The live values are saved before they are overwritten so they can be put into
                ' the record afterwards.
                sItteKWK()
                gintGakkoAR = ItteK(ItteKNUM).gintGakko.Clone
                gstrGName = ItteK(ItteKNUM).gstrGName
                gintHiruyasumi = ItteK(ItteKNUM).gintHiruyasumi
                gstrJName = ItteK(ItteKNUM).gstrJName
                gintDay = ItteK(ItteKNUM).gintDay
                gstrDay = ItteK(ItteKNUM).gstrDay.Clone
                GSTRLHRname = ItteK(ItteKNUM).gstrLHRname
                gintHour = ItteK(ItteKNUM).gintHour
                gstrHour = ItteK(ItteKNUM).gstrHour.Clone
                gintMAX = ItteK(ItteKNUM).gintMAX
                gintKihon.iNM = ItteK(ItteKNUM).gintKihon.iNM.Clone
                ' The record now holds the settings as they were before this undo, ready for redo.
                ItteK(ItteKNUM) = ItteKIHONTBLClones(wkItteK)
                ItteKNUM -= 1
            Loop
        End If

        If ItteONUM > 0 Then
            Do While TesuCNT = ItteO(ItteONUM).TesuCNT And ItteONUM >= 0
                sItteOWK()
                gintOPTKamMAX = ItteO(ItteONUM).gintOPTKamMAX
                gintOPTAfterTEMAX = ItteO(ItteONUM).gintOPTAfterTEMAX
                gintOPTAfterCLMAX = ItteO(ItteONUM).gintOPTAfterCLMAX
                gintOPTKam = ItteO(ItteONUM).gintOPTKam.Clone
                gintOPTAfterTEs = ItteO(ItteONUM).gintOPTAfterTEs.Clone
                gintOPTAfterCLs = ItteO(ItteONUM).gintOPTAfterCLs.Clone
                gintSIKO = ItteO(ItteONUM).gintSIKO
                gintABC = ItteO(ItteONUM).gintABC
                gintONAJI = ItteO(ItteONUM).gintONAJI
                gintOBIFLG = ItteO(ItteONUM).gintOBIFLG
                gintOPTMAX = ItteO(ItteONUM).gintOPTMAX
                gintOPTREN = ItteO(ItteONUM).gintOPTREN
                gintOPTRENBRK = ItteO(ItteONUM).gintOPTRENBRK
                gintOPTDBLV = ItteO(ItteONUM).gintOPTDBLV
                gintOPTGOZEN = ItteO(ItteONUM).gintOPTGOZEN
                gintOPTYOKO = ItteO(ItteONUM).gintOPTYOKO
                gintTCLSRen = ItteO(ItteONUM).gintTCLSRen
                gintMASK.iNM = ItteO(ItteONUM).gintOPTMASK.iNM.Clone
                ItteO(ItteONUM) = ItteOPTTBLClones(wkItteO)
                ItteONUM -= 1
            Loop
        End If

        MinCLSFLG = 0
        ' Keeps one live slot past the class count: sItteCWK may read index tempD + 1, and tempD
        ' equals gintClass when no growth is needed.
        ReDim Preserve Class_Renamed(gintClass + 1)
        InitTbClass(Class_Renamed)
        If ItteCNUM > 0 Then
            ' The class change counter is bumped only when there are class records to walk.
            CCHGFlg3 += 1 : If CCHGFlg3 > 10000 Then CCHGFlg3 = 1
            'クラスの追加が手前にあった場合---------------------------------
            If TesuCNT = ItteC(ItteCNUM).TesuCNT And gintClass > ItteC(ItteCNUM).gintClass Then
                ' Entered when the step being undone recorded fewer classes than exist now, that
                ' is, classes were added in it. Before they drop out of the live count, records
                ' for the added classes are inserted right after the cursor so redo can restore
                ' them; if a record of another step follows the cursor, the records from the
                ' cursor to ItteCNUMAX are first copied up by the difference, from the top down so
                ' none is overwritten before it is read.
                If ItteCNUM + 1 < ItteC.Length Then
                    If ItteC(ItteCNUM).TesuCNT <> ItteC(ItteCNUM + 1).TesuCNT Then
                        '作業領域を1件減少し追加前のクラスを戻す
                        ReDim Preserve ItteC(ItteCNUMAX + gintClass - ItteC(ItteCNUM).gintClass)
                        ReDim Preserve ItteC1(ItteCNUMAX + gintClass - ItteC(ItteCNUM).gintClass)
                        ' Example: ItteCNUM = 10, ItteCNUMAX = 12, gintClass = 32 and a recorded
                        ' count of 30 give a difference of 2; slots 12, 11 and 10 are copied to
                        ' 14, 13 and 12, and slots 11 and 12 are then overwritten with classes 31
                        ' and 32.
                        For i = ItteCNUMAX To ItteCNUM Step -1
                            ItteC(i + gintClass - ItteC(ItteCNUM).gintClass).iNum = ItteC(i).iNum
                            ItteC(i + gintClass - ItteC(ItteCNUM).gintClass).gintClass = ItteC(i).gintClass
                            ItteC(i + gintClass - ItteC(ItteCNUM).gintClass).TesuCNT = ItteC(i).TesuCNT
                            ItteC(i + gintClass - ItteC(ItteCNUM).gintClass).Class_Renamed = ItteC(i).Class_Renamed.Clones
                            ItteC1(i + gintClass - ItteC(ItteCNUM).gintClass) = ItteC1(i).Clones
                        Next
                    End If
                Else
                    '作業領域を1件減少し追加前のクラスを戻す
                    ReDim Preserve ItteC(ItteCNUMAX + gintClass - ItteC(ItteCNUM).gintClass)
                    ReDim Preserve ItteC1(ItteCNUMAX + gintClass - ItteC(ItteCNUM).gintClass)
                End If
                j = ItteCNUM
                ' Each inserted record carries the current step, the present class count and the
                ' live data and IN data of one added class.
                For i = ItteC(ItteCNUM).gintClass + 1 To gintClass
                    j += 1
                    ItteC(j).iNum = i
                    ItteC(j).gintClass = gintClass
                    ItteC(j).TesuCNT = TesuCNT
                    ItteC(j).Class_Renamed = Class_Renamed(i).Clones
                    ItteC1(j) = InClass2020(i).Clones
                Next
                ' The difference is positive whenever this branch runs, so ItteCNUMAX grows by the
                ' number of inserted records.
                If ItteCNUMAX < ItteCNUMAX + gintClass - ItteC(ItteCNUM).gintClass Then
                    ItteCNUMAX = ItteCNUMAX + gintClass - ItteC(ItteCNUM).gintClass
                End If
            End If
            ' The swap walk then runs from the cursor downwards; the inserted records lie above
            ' the cursor and are not touched here.
            Do While TesuCNT = ItteC(ItteCNUM).TesuCNT And ItteCNUM >= 0
                ctg = True

                'ExtraGintは旧gintClass
                j = 0
                ' A record from a time with more classes than now makes the live class and IN
                ' arrays grow to that count before the swap, so the recorded class number has a
                ' slot.
                If gintClass < ItteC(ItteCNUM).gintClass Then
                    ExtraGint = ItteC(ItteCNUM).gintClass
                    intC = ItteC(ItteCNUM).iNum
                    tempD = ItteC(ItteCNUM).gintClass
                    ReDim Preserve Class_Renamed(ExtraGint)
                    InitTbClass(Class_Renamed)
                    ReDim Preserve InClass2020(ExtraGint)
                    InitTbINand2(InClass2020)
                Else
                    tempD = gintClass
                    ExtraGint = ItteC(ItteCNUM).gintClass
                    intC = ItteC(ItteCNUM).iNum
                End If
                ' tempD is the larger of the live and recorded counts, so the live class is saved
                ' whenever its number lies within that count plus one.
                sItteCWK(intC, tempD)
                j = Class_Renamed(intC).intNum
                ' The live iLock survives the swap, so undo never changes a class's lock value.
                wkLockByte = Class_Renamed(intC).iLock
                Class_Renamed(intC) = tClaClones(ItteC(ItteCNUM).Class_Renamed)
                Class_Renamed(intC).iLock = wkLockByte
                InClass2020(intC) = tINClones(ItteC1(ItteCNUM))
                ' The record takes the live count and the data held in the scratch copy, which is
                ' what redo puts back.
                ItteC(ItteCNUM).gintClass = wkItteC.gintClass
                ItteC(ItteCNUM).Class_Renamed = tClaClones(wkItteC.Class_Renamed)
                ItteC1(ItteCNUM) = tINClones(wkItteC1)
                ItteCNUM -= 1
            Loop
            ' ExtraGint holds the recorded count of the last record swapped, the earliest of the
            ' step, and that becomes the live class count.
            If ctg = True Then gintClass = ExtraGint
            ctg = False
        End If

        MinCLSFLG = 0
        ' Rooms follow the class procedure, including the insertion of records for rooms added in
        ' the undone step; grown live arrays get one extra slot at ExtraGint + 1.
        If ItteRNUM > 0 Then
            RCHGFlg3 += 1 : If RCHGFlg3 > 10000 Then RCHGFlg3 = 1
            '教室の追加が手前にあった場合---------------------------------
            If TesuCNT = ItteR(ItteRNUM).TesuCNT And gintRoom > ItteR(ItteRNUM).gintRoom Then
                If ItteRNUM + 1 < ItteR.Length Then
                    If ItteR(ItteRNUM).TesuCNT <> ItteR(ItteRNUM + 1).TesuCNT Then
                        '作業領域を1件減少し追加前の教室を戻す
                        ReDim Preserve ItteR(ItteRNUMAX + gintRoom - ItteR(ItteRNUM).gintRoom)
                        ReDim Preserve ItteR1(ItteRNUMAX + gintRoom - ItteR(ItteRNUM).gintRoom)
                        For i = ItteRNUMAX To ItteRNUM Step -1
                            ItteR(i + gintRoom - ItteR(ItteRNUM).gintRoom).iNum = ItteR(i).iNum
                            ItteR(i + gintRoom - ItteR(ItteRNUM).gintRoom).gintRoom = ItteR(i).gintRoom
                            ItteR(i + gintRoom - ItteR(ItteRNUM).gintRoom).TesuCNT = ItteR(i).TesuCNT
                            ItteR(i + gintRoom - ItteR(ItteRNUM).gintRoom).Room = ItteR(i).Room.Clones
                            ItteR1(i + gintRoom - ItteR(ItteRNUM).gintRoom) = ItteR1(i).Clones
                        Next
                    End If
                Else
                    '作業領域を1件減少し追加前の教室を戻す
                    ReDim Preserve ItteR(ItteRNUMAX + gintRoom - ItteR(ItteRNUM).gintRoom)
                    ReDim Preserve ItteR1(ItteRNUMAX + gintRoom - ItteR(ItteRNUM).gintRoom)
                End If
                j = ItteRNUM
                For i = ItteR(ItteRNUM).gintRoom + 1 To gintRoom
                    j += 1
                    ItteR(j).iNum = i
                    ItteR(j).gintRoom = gintRoom
                    ItteR(j).TesuCNT = TesuCNT
                    ItteR(j).Room = Room(i).Clones
                    ItteR1(j) = InRoom2020(i).Clones
                Next
                If ItteRNUMAX < ItteRNUMAX + gintRoom - ItteR(ItteRNUM).gintRoom Then
                    ItteRNUMAX = ItteRNUMAX + gintRoom - ItteR(ItteRNUM).gintRoom
                End If
            End If
            Do While TesuCNT = ItteR(ItteRNUM).TesuCNT And ItteRNUM >= 0
                ctg = True
                'ExtraGintは旧gintRoom
                j = 0
                If gintRoom < ItteR(ItteRNUM).gintRoom Then
                    ExtraGint = ItteR(ItteRNUM).gintRoom
                    tempD = ItteR(ItteRNUM).gintRoom
                    intR = ItteR(ItteRNUM).iNum
                    ReDim Preserve Room(ExtraGint + 1)
                    InitTbClass(Room)
                    ReDim Preserve InRoom2020(ExtraGint + 1)
                    InitTbINand2(InRoom2020)
                Else
                    tempD = gintRoom
                    ExtraGint = ItteR(ItteRNUM).gintRoom
                    intR = ItteR(ItteRNUM).iNum
                End If

                sItteRWK(intR, tempD)
                j = Room(intR).intNum
                wkLockByte = Room(intR).iLock
                Room(intR) = tClaClones(ItteR(ItteRNUM).Room)
                Room(intR).iLock = wkLockByte
                InRoom2020(intR) = tINClones(ItteR1(ItteRNUM))
                ItteR(ItteRNUM).gintRoom = wkItteR.gintRoom
                ItteR(ItteRNUM).Room = tClaClones(wkItteR.Room)
                ItteR1(ItteRNUM) = tINClones(wkItteR1)
                ItteRNUM -= 1
            Loop
            If ctg = True Then gintRoom = ExtraGint
            ctg = False
        End If

        MinCLSFLG = 0
        ' Lessons follow the same procedure.
        If ItteLNUM > 0 Then
            LCHGFlg3 += 1 : If LCHGFlg3 > 10000 Then LCHGFlg3 = 1
            '授業の追加が手前にあった場合---------------------------------
            If TesuCNT = ItteL(ItteLNUM).TesuCNT And gintLesson > ItteL(ItteLNUM).gintLesson Then
                If ItteLNUM + 1 < ItteL.Length Then
                    If ItteL(ItteLNUM).TesuCNT <> ItteL(ItteLNUM + 1).TesuCNT Then
                        '作業領域を1件減少し追加前の授業を戻す
                        ReDim Preserve ItteL(ItteLNUMAX + gintLesson - ItteL(ItteLNUM).gintLesson)
                        ReDim Preserve ItteL1(ItteLNUMAX + gintLesson - ItteL(ItteLNUM).gintLesson)
                        For i = ItteLNUMAX To ItteLNUM Step -1
                            ItteL(i + gintLesson - ItteL(ItteLNUM).gintLesson).iNum = ItteL(i).iNum
                            ItteL(i + gintLesson - ItteL(ItteLNUM).gintLesson).gintLesson = ItteL(i).gintLesson
                            ItteL(i + gintLesson - ItteL(ItteLNUM).gintLesson).TesuCNT = ItteL(i).TesuCNT
                            ItteL(i + gintLesson - ItteL(ItteLNUM).gintLesson).Lesson = ItteL(i).Lesson.Clones
                            ItteL1(i + gintLesson - ItteL(ItteLNUM).gintLesson) = ItteL1(i).Clones
                        Next
                    End If
                Else
                    '作業領域を1件減少し追加前の授業を戻す
                    ReDim Preserve ItteL(ItteLNUMAX + gintLesson - ItteL(ItteLNUM).gintLesson)
                    ReDim Preserve ItteL1(ItteLNUMAX + gintLesson - ItteL(ItteLNUM).gintLesson)
                End If
                j = ItteLNUM
                For i = ItteL(ItteLNUM).gintLesson + 1 To gintLesson
                    j += 1
                    ItteL(j).iNum = i
                    ItteL(j).gintLesson = gintLesson
                    ItteL(j).TesuCNT = TesuCNT
                    ItteL(j).Lesson = Lesson(i).Clones
                    ItteL1(j) = InLesson2020(i).Clones
                Next
                If ItteLNUMAX < ItteLNUMAX + gintLesson - ItteL(ItteLNUM).gintLesson Then
                    ItteLNUMAX = ItteLNUMAX + gintLesson - ItteL(ItteLNUM).gintLesson
                End If
            End If
            Do While TesuCNT = ItteL(ItteLNUM).TesuCNT And ItteLNUM >= 0
                ctg = True
                'ExtraGintは旧gintLesson
                j = 0
                If gintLesson < ItteL(ItteLNUM).gintLesson Then
                    ExtraGint = ItteL(ItteLNUM).gintLesson
                    tempD = ItteL(ItteLNUM).gintLesson
                    intL = ItteL(ItteLNUM).iNum
                    ReDim Preserve Lesson(ExtraGint + 1)
                    InitTbLesson(Lesson)
                    ReDim Preserve InLesson2020(ExtraGint + 1)
                    InitTbINand2(InLesson2020)
                Else
                    tempD = gintLesson
                    ExtraGint = ItteL(ItteLNUM).gintLesson
                    intL = ItteL(ItteLNUM).iNum
                End If
                sItteLWK(intL, tempD)
                j = Lesson(intL).intNum
                wkLockByte = Lesson(intL).iLock
                ' The live lesson takes the record's Lesson value directly; the record's field is
                ' replaced by a fresh tLesClones copy of the scratch value below, so the two do
                ' not keep sharing data.
                Lesson(intL) = ItteL(ItteLNUM).Lesson
                Lesson(intL).iLock = wkLockByte
                InLesson2020(intL) = tINClones(ItteL1(ItteLNUM))
                ItteL(ItteLNUM).gintLesson = wkItteL.gintLesson
                ItteL(ItteLNUM).Lesson = tLesClones(wkItteL.Lesson)
                ItteL1(ItteLNUM) = tINClones(wkItteL1)
                ItteLNUM -= 1
            Loop
            If ctg = True Then gintLesson = ExtraGint
            ctg = False
        End If

        MinCLSFLG = 0
        ' Teachers follow the same procedure, copying through the Teach Clones method.
        If ItteTNUM > 0 Then
            TCHGFlg3 += 1 : If TCHGFlg3 > 10000 Then TCHGFlg3 = 1
            '教師の追加が手前にあった場合---------------------------------
            If TesuCNT = ItteT(ItteTNUM).TesuCNT And gintTeach > ItteT(ItteTNUM).gintTeach Then
                If ItteTNUM + 1 < ItteT.Length Then
                    If ItteT(ItteTNUM).TesuCNT <> ItteT(ItteTNUM + 1).TesuCNT Then
                        '作業領域を1件減少し追加前の教師を戻す
                        ReDim Preserve ItteT(ItteTNUMAX + gintTeach - ItteT(ItteTNUM).gintTeach)
                        ReDim Preserve ItteT1(ItteTNUMAX + gintTeach - ItteT(ItteTNUM).gintTeach)
                        For i = ItteTNUMAX To ItteTNUM Step -1
                            ItteT(i + gintTeach - ItteT(ItteTNUM).gintTeach).iNum = ItteT(i).iNum
                            ItteT(i + gintTeach - ItteT(ItteTNUM).gintTeach).gintTeach = ItteT(i).gintTeach
                            ItteT(i + gintTeach - ItteT(ItteTNUM).gintTeach).TesuCNT = ItteT(i).TesuCNT
                            ItteT(i + gintTeach - ItteT(ItteTNUM).gintTeach).Teach = ItteT(i).Teach.Clones
                            ItteT1(i + gintTeach - ItteT(ItteTNUM).gintTeach) = ItteT1(i).Clones
                        Next
                    End If
                Else
                    '作業領域を1件減少し追加前の教師を戻す
                    ReDim Preserve ItteT(ItteTNUMAX + gintTeach - ItteT(ItteTNUM).gintTeach)
                    ReDim Preserve ItteT1(ItteTNUMAX + gintTeach - ItteT(ItteTNUM).gintTeach)
                End If
                j = ItteTNUM
                For i = ItteT(ItteTNUM).gintTeach + 1 To gintTeach
                    j += 1
                    ItteT(j).iNum = i
                    ItteT(j).gintTeach = gintTeach
                    ItteT(j).TesuCNT = TesuCNT
                    ItteT(j).Teach = Teach(i).Clones
                    ItteT1(j) = InTeach2020(i).Clones
                Next
                If ItteTNUMAX < ItteTNUMAX + gintTeach - ItteT(ItteTNUM).gintTeach Then
                    ItteTNUMAX = ItteTNUMAX + gintTeach - ItteT(ItteTNUM).gintTeach
                End If
            End If
            Do While TesuCNT = ItteT(ItteTNUM).TesuCNT And ItteTNUM >= 0
                ctg = True
                'ExtraGintは旧gintTeach
                j = 0
                If gintTeach < ItteT(ItteTNUM).gintTeach Then
                    ExtraGint = ItteT(ItteTNUM).gintTeach
                    tempD = ItteT(ItteTNUM).gintTeach
                    intT = ItteT(ItteTNUM).iNum
                    ReDim Preserve Teach(ExtraGint + 1)
                    InitTbTeach(Teach)
                    ReDim Preserve InTeach2020(ExtraGint + 1)
                    InitTbINand2(InTeach2020)
                Else
                    tempD = gintTeach
                    ExtraGint = ItteT(ItteTNUM).gintTeach
                    intT = ItteT(ItteTNUM).iNum
                End If
                sItteTWK(intT, tempD)
                j = Teach(intT).intNum
                wkLockByte = Teach(intT).iLock
                Teach(intT) = ItteT(ItteTNUM).Teach.Clones
                Teach(intT).iLock = wkLockByte
                InTeach2020(intT) = tINClones(ItteT1(ItteTNUM))
                ItteT(ItteTNUM).gintTeach = wkItteT.gintTeach
                ItteT(ItteTNUM).Teach = wkItteT.Teach.Clones
                ItteT1(ItteTNUM) = tINClones(wkItteT1)
                ItteTNUM -= 1
            Loop
            If ctg = True Then gintTeach = ExtraGint
            ctg = False
        End If

        MinCLSFLG = 0
        ' Free-choice course entries use the same insertion step for entries added in the undone
        ' step, without any IN array.
        If ItteSNUM > 0 Then
            '生かし受講生徒の追加が手前にあった場合---------------------------------
            If TesuCNT = ItteS(ItteSNUM).TesuCNT And gintSJyugyo > ItteS(ItteSNUM).gintSJyugyo Then
                If ItteSNUM + 1 < ItteS.Length Then
                    If ItteS(ItteSNUM).TesuCNT <> ItteS(ItteSNUM + 1).TesuCNT Then
                        '作業領域を1件減少し追加前の生かし受講生徒を戻す
                        ReDim Preserve ItteS(ItteSNUMAX + gintSJyugyo - ItteS(ItteSNUM).gintSJyugyo)
                        For i = ItteSNUMAX To ItteSNUM Step -1
                            ItteS(i + gintSJyugyo - ItteS(ItteSNUM).gintSJyugyo).iNum = ItteS(i).iNum
                            ItteS(i + gintSJyugyo - ItteS(ItteSNUM).gintSJyugyo).gintSJyugyo = ItteS(i).gintSJyugyo
                            ItteS(i + gintSJyugyo - ItteS(ItteSNUM).gintSJyugyo).TesuCNT = ItteS(i).TesuCNT
                            ItteS(i + gintSJyugyo - ItteS(ItteSNUM).gintSJyugyo).Sentaku = ItteS(i).Sentaku.Clones
                        Next
                    End If
                Else
                    '作業領域を1件減少し追加前の生かし受講生徒を戻す
                    ReDim Preserve ItteS(ItteSNUMAX + gintSJyugyo - ItteS(ItteSNUM).gintSJyugyo)
                End If
                j = ItteSNUM
                For i = ItteS(ItteSNUM).gintSJyugyo + 1 To gintSJyugyo
                    j += 1
                    ItteS(j).iNum = i
                    ItteS(j).gintSJyugyo = gintSJyugyo
                    ItteS(j).TesuCNT = TesuCNT
                    ItteS(j).Sentaku = Sentaku(i).Clones
                Next
                If ItteSNUMAX < ItteSNUMAX + gintSJyugyo - ItteS(ItteSNUM).gintSJyugyo Then
                    ItteSNUMAX = ItteSNUMAX + gintSJyugyo - ItteS(ItteSNUM).gintSJyugyo
                End If
            End If
            Do While TesuCNT = ItteS(ItteSNUM).TesuCNT And ItteSNUM >= 0
                ctg = True
                If gintSJyugyo <> ItteS(ItteSNUM).gintSJyugyo Then MinCLSFLG = 1
                ' When the record comes from a time with more entries, the live Sentaku array is
                ' grown to the recorded count plus two before the swap.
                If gintSJyugyo < ItteS(ItteSNUM).gintSJyugyo Then
                    tempD = ItteS(ItteSNUM).gintSJyugyo
                    intC = ItteS(ItteSNUM).iNum
                    ExtraGint = ItteS(ItteSNUM).gintSJyugyo

                    ReDim Preserve Sentaku(tempD + 2)
                    For i = gintSJyugyo To tempD + 2
                        Sentaku(i).Initialize()
                    Next
                Else
                    ' Here ExtraGint is the live count, so sItteSWK saves the live entry only when
                    ' its number is at most gintSJyugyo + 1.
                    ExtraGint = gintSJyugyo
                    tempD = ItteS(ItteSNUM).gintSJyugyo
                    intC = ItteS(ItteSNUM).iNum
                End If
                sItteSWK(intC, ExtraGint)
                ' The recorded entry replaces the live one, and the record receives the saved live
                ' entry through wkItteS(0).
                Sentaku(intC) = ItteS(ItteSNUM).Sentaku.Clones
                ItteS(ItteSNUM).gintSJyugyo = wkItteS(0).gintSJyugyo
                ItteS(ItteSNUM).Sentaku = wkItteS(0).Sentaku.Clones
                ItteSNUM -= 1
            Loop
            ' Both branches set tempD to the recorded count, so the live count becomes that of the
            ' last record swapped.
            If ctg = True Then gintSJyugyo = tempD
            ctg = False
        End If

        MinCLSFLG = 0
        ' Course groups follow the same procedure as free-choice entries, with sItteJWK skipping
        ' entry 0.
        If ItteJNUM > 0 Then
            '生かし授業群の追加が手前にあった場合---------------------------------
            If TesuCNT = ItteJ(ItteJNUM).TesuCNT And gintJyugyo > ItteJ(ItteJNUM).gintJyugyo Then
                If ItteJNUM + 1 < ItteJ.Length Then
                    If ItteJ(ItteJNUM).TesuCNT <> ItteJ(ItteJNUM + 1).TesuCNT Then
                        '作業領域を1件減少し追加前の生かし授業群を戻す
                        ReDim Preserve ItteJ(ItteJNUMAX + gintJyugyo - ItteJ(ItteJNUM).gintJyugyo)
                        For i = ItteJNUMAX To ItteJNUM Step -1
                            ItteJ(i + gintJyugyo - ItteJ(ItteJNUM).gintJyugyo).iNum = ItteJ(i).iNum
                            ItteJ(i + gintJyugyo - ItteJ(ItteJNUM).gintJyugyo).gintJyugyo = ItteJ(i).gintJyugyo
                            ItteJ(i + gintJyugyo - ItteJ(ItteJNUM).gintJyugyo).TesuCNT = ItteJ(i).TesuCNT
                            ItteJ(i + gintJyugyo - ItteJ(ItteJNUM).gintJyugyo).JUGYO = ItteJ(i).JUGYO.Clones
                        Next
                    End If
                Else
                    '作業領域を1件減少し追加前の生かし授業群を戻す
                    ReDim Preserve ItteJ(ItteJNUMAX + gintJyugyo - ItteJ(ItteJNUM).gintJyugyo)
                End If
                j = ItteJNUM
                For i = ItteJ(ItteJNUM).gintJyugyo + 1 To gintJyugyo
                    j += 1
                    ItteJ(j).iNum = i
                    ItteJ(j).gintJyugyo = gintJyugyo
                    ItteJ(j).TesuCNT = TesuCNT
                    ItteJ(j).JUGYO = JUGYO(i).Clones
                Next
                If ItteJNUMAX < ItteJNUMAX + gintJyugyo - ItteJ(ItteJNUM).gintJyugyo Then
                    ItteJNUMAX = ItteJNUMAX + gintJyugyo - ItteJ(ItteJNUM).gintJyugyo
                End If
            End If
            Do While TesuCNT = ItteJ(ItteJNUM).TesuCNT And ItteJNUM >= 0
                ctg = True
                If gintJyugyo <> ItteJ(ItteJNUM).gintJyugyo Then MinCLSFLG = 1
                If gintJyugyo < ItteJ(ItteJNUM).gintJyugyo Then
                    tempD = ItteJ(ItteJNUM).gintJyugyo
                    intC = ItteJ(ItteJNUM).iNum
                    ExtraGint = ItteJ(ItteJNUM).gintJyugyo
                    ReDim Preserve JUGYO(tempD + 2)
                    For i = gintJyugyo To tempD + 2
                        JUGYO(i).Initialize()
                    Next
                Else
                    ExtraGint = gintJyugyo
                    tempD = ItteJ(ItteJNUM).gintJyugyo
                    intC = ItteJ(ItteJNUM).iNum
                End If
                sItteJWK(intC, ExtraGint)
                JUGYO(intC) = tJYUGYOClones(ItteJ(ItteJNUM).JUGYO)
                ItteJ(ItteJNUM).gintJyugyo = wkItteJ(0).gintJyugyo
                ItteJ(ItteJNUM).JUGYO = tJYUGYOClones(wkItteJ(0).JUGYO)
                ItteJNUM -= 1
            Loop
            ' As for free-choice entries, the live count becomes the recorded count of the last
            ' record swapped.
            If ctg = True Then gintJyugyo = tempD
            ctg = False
        End If

        ' Lowered only after every table has been matched against the old step number.
        TesuCNT -= 1
        ' Callers that step many times pass False and refresh once themselves, as
        ' S_ItteModoshiFirst does.
        If SetAndRepaint = True Then sJSSETALL(True)
        If SetAndRepaint = True Then sfrmPaintALL()

        ' When nothing remains to undo or the step counter is back at 0, menuItteModosi and
        ' menuIttecls are disabled.
        If ItteCount = 0 Or TesuCNT = 0 Then
            mdi2020.Instance.menuItteModosi.Enabled = False
            mdi2020.Instance.menuIttecls.Enabled = False
        End If
        BackFLG = 0
    End Sub

    ''' <summary>
    ''' Redoes the next step by walking each table forward from its cursor. Records of earlier steps
    ''' are stepped over, records stamped with the new TesuCNT are swapped exactly as in
    ''' sItteModosi, and the walk ends at the first newer record or past NUMAX; the cursor is then
    ''' pulled back onto the last applied record. Example: slots 1 to 5 stamped 1, 1, 2, 3, 3,
    ''' cursor at 2, TesuCNT raised from 1 to 2: slot 2 is skipped, slot 3 swapped, slot 4 (stamp 3)
    ''' ends the walk, and the cursor moves back from 4 to 3.
    ''' </summary>
    Public Sub sItteModosiUndo(Optional SetAndRepaint As Boolean = True)
        Dim idx As Integer
        Dim idx2 As Integer
        Dim i As Integer
        Dim j As Integer
        Dim intC As Integer
        Dim intR As Integer
        Dim intL As Integer
        Dim intT As Integer
        Dim bunnkatfg As Integer
        Dim bunrui As Integer
        Dim tempD As Integer
        Dim tempH As Integer
        Dim MinCLSFLG As Integer
        Dim wkGintClass As Integer
        Dim wkGintRoom As Integer
        Dim wkGintLesson As Integer
        Dim wkGintTeach As Integer
        Dim ExtraGint As Integer
        Dim cflg As Integer
        Dim jflg As Integer
        Dim Chksgjyugyomae As Integer
        Dim Chksgjyugyo As Integer
        Dim Chkkd As Integer
        Dim RetBool As Boolean
        Dim SgLessn As Integer
        Dim Sgteach As Integer
        Dim Sgyobi As Integer
        Dim Bf1 As Define2.TblAllJYUGYO
        Dim Af1 As Define2.TblAllJYUGYO
        Dim Bfmax As Integer
        Dim Afmax As Integer
        Dim wkLockByte As Integer

        Dim ctg As Boolean = False

        i = 0
        ' Nothing to redo when recording is off, when no redo range exists, or when the undo count
        ' or the step number already equals its maximum.
        If gintItteFLG = 0 Or ItteCountMAX = 0 Or ItteCount = ItteCountMAX Or TesuCNTMAX = TesuCNT Then Exit Sub
        BackFLG = 1
        ' Both counters advance before the walks, because records are matched against the step
        ' being redone.
        ItteCount += 1
        If TesuCNTMAX > TesuCNT Then TesuCNT += 1

        '基本情報が手前にあった場合---------------------------------
        If ItteKNUMAX > ItteKNUM Then
            ' Records stamped below TesuCNT belong to steps already applied and are passed by the
            ' last branch; records equal to it are swapped.
            Do While TesuCNT >= ItteK(ItteKNUM).TesuCNT And ItteKNUMAX >= ItteKNUM
                If TesuCNT < ItteK(ItteKNUM).TesuCNT Then
                    ItteKNUM += 1
                    If ItteKNUMAX < ItteKNUM Then Exit Do
                    Continue Do
                End If
                If TesuCNT = ItteK(ItteKNUM).TesuCNT Then
                    sItteKWK()
                    gintGakkoAR = ItteK(ItteKNUM).gintGakko.Clone
                    gstrGName = ItteK(ItteKNUM).gstrGName
                    gintHiruyasumi = ItteK(ItteKNUM).gintHiruyasumi
                    gstrJName = ItteK(ItteKNUM).gstrJName
                    gintDay = ItteK(ItteKNUM).gintDay
                    gstrDay = ItteK(ItteKNUM).gstrDay.Clone
                    GSTRLHRname = ItteK(ItteKNUM).gstrLHRname
                    gintHour = ItteK(ItteKNUM).gintHour
                    gstrHour = ItteK(ItteKNUM).gstrHour.Clone
                    gintMAX = ItteK(ItteKNUM).gintMAX
                    gintKihon.iNM = ItteK(ItteKNUM).gintKihon.iNM.Clone
                    ' As in sItteModosi, the record now holds the values that were live before
                    ' this redo, ready for the next undo.
                    ItteK(ItteKNUM) = ItteKIHONTBLClones(wkItteK)
                    ItteKNUM += 1
                    If ItteKNUMAX < ItteKNUM Then Exit Do
                    Continue Do
                End If
                ItteKNUM += 1
                If ItteKNUMAX < ItteKNUM Then Exit Do
            Loop
            ' If the walk ran past NUMAX the cursor is clamped, and if it stopped on a newer
            ' record it moves back one, so it ends on the last applied record.
            If ItteKNUM > ItteKNUMAX Then ItteKNUM = ItteKNUMAX
            If TesuCNT < ItteK(ItteKNUM).TesuCNT Then ItteKNUM -= 1
        End If

        If ItteONUMAX > ItteONUM Then
            Do While TesuCNT >= ItteO(ItteONUM).TesuCNT And ItteONUMAX >= ItteONUM
                If TesuCNT < ItteO(ItteONUM).TesuCNT Then
                    ItteONUM += 1
                    If ItteONUMAX < ItteONUM Then Exit Do
                    Continue Do
                End If
                If TesuCNT = ItteO(ItteONUM).TesuCNT Then
                    sItteOWK()
                    gintOPTKamMAX = ItteO(ItteONUM).gintOPTKamMAX
                    gintOPTAfterTEMAX = ItteO(ItteONUM).gintOPTAfterTEMAX
                    gintOPTAfterCLMAX = ItteO(ItteONUM).gintOPTAfterCLMAX
                    gintOPTKam = ItteO(ItteONUM).gintOPTKam.Clone
                    gintOPTAfterTEs = ItteO(ItteONUM).gintOPTAfterTEs.Clone
                    gintOPTAfterCLs = ItteO(ItteONUM).gintOPTAfterCLs.Clone
                    gintSIKO = ItteO(ItteONUM).gintSIKO
                    gintABC = ItteO(ItteONUM).gintABC
                    gintONAJI = ItteO(ItteONUM).gintONAJI
                    gintOBIFLG = ItteO(ItteONUM).gintOBIFLG
                    gintOPTMAX = ItteO(ItteONUM).gintOPTMAX
                    gintOPTREN = ItteO(ItteONUM).gintOPTREN
                    gintOPTRENBRK = ItteO(ItteONUM).gintOPTRENBRK
                    gintOPTDBLV = ItteO(ItteONUM).gintOPTDBLV
                    gintOPTGOZEN = ItteO(ItteONUM).gintOPTGOZEN
                    gintOPTYOKO = ItteO(ItteONUM).gintOPTYOKO
                    gintTCLSRen = ItteO(ItteONUM).gintTCLSRen
                    gintMASK.iNM = ItteO(ItteONUM).gintOPTMASK.iNM.Clone
                    ItteO(ItteONUM) = ItteOPTTBLClones(wkItteO)
                    ItteONUM += 1
                    If ItteONUMAX < ItteONUM Then Exit Do
                    Continue Do
                End If
                ItteONUM += 1
                If ItteONUMAX < ItteONUM Then Exit Do
            Loop
            If ItteONUM > ItteONUMAX Then ItteONUM = ItteONUMAX
            If TesuCNT < ItteO(ItteONUM).TesuCNT Then ItteONUM -= 1
        End If

        MinCLSFLG = 0
        ' Keeps one spare live slot past the class count and initializes it, for sItteCWK's read
        ' of index tempD + 1.
        ReDim Preserve Class_Renamed(gintClass + 1)
        Class_Renamed(gintClass + 1).Initialize()

        If ItteCNUMAX > ItteCNUM Then
            CCHGFlg3 += 1 : If CCHGFlg3 > 10000 Then CCHGFlg3 = 1
            Do While TesuCNT >= ItteC(ItteCNUM).TesuCNT And ItteCNUMAX >= ItteCNUM
                If TesuCNT < ItteC(ItteCNUM).TesuCNT Then
                    ItteCNUM += 1
                    If ItteCNUMAX < ItteCNUM Then Exit Do
                    Continue Do
                End If
                If TesuCNT = ItteC(ItteCNUM).TesuCNT Then
                    j = 0
                    ctg = True
                    ' A record with a larger class count grows the live class and IN arrays to
                    ' that count plus one before the swap.
                    If gintClass < ItteC(ItteCNUM).gintClass Then
                        ExtraGint = ItteC(ItteCNUM).gintClass
                        intC = ItteC(ItteCNUM).iNum
                        tempD = ItteC(ItteCNUM).gintClass
                        ReDim Preserve Class_Renamed(ExtraGint + 1)
                        ReDim Preserve InClass2020(ExtraGint + 1)
                        InClass2020(gintClass + 1).Initialize()
                    Else
                        tempD = gintClass
                        ExtraGint = ItteC(ItteCNUM).gintClass
                        intC = ItteC(ItteCNUM).iNum
                    End If
                    sItteCWK(intC, tempD)
                    j = Class_Renamed(intC).intNum
                    wkLockByte = Class_Renamed(intC).iLock
                    Class_Renamed(intC) = tClaClones(ItteC(ItteCNUM).Class_Renamed)
                    Class_Renamed(intC).iLock = wkLockByte
                    InClass2020(intC) = tINClones(ItteC1(ItteCNUM))
                    ItteC(ItteCNUM).gintClass = wkItteC.gintClass
                    ItteC(ItteCNUM).Class_Renamed = tClaClones(wkItteC.Class_Renamed)
                    ItteC1(ItteCNUM) = tINClones(wkItteC1)
                    ItteCNUM += 1
                    If ItteCNUMAX < ItteCNUM Then Exit Do
                    Continue Do
                End If
                ItteCNUM += 1
                If ItteCNUMAX < ItteCNUM Then Exit Do
            Loop
            ' The live count becomes the recorded count of the last record swapped.
            If ctg = True Then gintClass = ExtraGint
            ctg = False
            If ItteCNUM > ItteCNUMAX Then ItteCNUM = ItteCNUMAX
            If TesuCNT < ItteC(ItteCNUM).TesuCNT Then ItteCNUM -= 1
        End If
        MinCLSFLG = 0
        ' Rooms repeat the class redo walk.
        If ItteRNUMAX > ItteRNUM Then
            RCHGFlg3 += 1 : If RCHGFlg3 > 10000 Then RCHGFlg3 = 1
            Do While TesuCNT >= ItteR(ItteRNUM).TesuCNT And ItteRNUMAX >= ItteRNUM
                If TesuCNT < ItteR(ItteRNUM).TesuCNT Then
                    ItteRNUM += 1
                    If ItteRNUMAX < ItteRNUM Then Exit Do
                    Continue Do
                End If
                If TesuCNT = ItteR(ItteRNUM).TesuCNT Then
                    j = 0
                    ctg = True
                    If gintRoom < ItteR(ItteRNUM).gintRoom Then
                        ExtraGint = ItteR(ItteRNUM).gintRoom
                        tempD = ItteR(ItteRNUM).gintRoom
                        intR = ItteR(ItteRNUM).iNum
                        ReDim Preserve Room(ExtraGint + 1)
                        Room(ExtraGint + 1).Initialize()
                        ReDim Preserve InRoom2020(ExtraGint + 1)
                        InRoom2020(gintRoom + 1).Initialize()
                    Else
                        tempD = gintRoom
                        ExtraGint = ItteR(ItteRNUM).gintRoom
                        intR = ItteR(ItteRNUM).iNum
                    End If
                    sItteRWK(intR, tempD)
                    j = Room(intR).intNum
                    wkLockByte = Room(intR).iLock
                    Room(intR) = tClaClones(ItteR(ItteRNUM).Room)
                    Room(intR).iLock = wkLockByte
                    InRoom2020(intR) = tINClones(ItteR1(ItteRNUM))
                    ItteR(ItteRNUM).gintRoom = wkItteR.gintRoom
                    ItteR(ItteRNUM).Room = tClaClones(wkItteR.Room)
                    ItteR1(ItteRNUM) = tINClones(wkItteR1)
                    ItteRNUM += 1
                    If ItteRNUMAX < ItteRNUM Then Exit Do
                    Continue Do
                End If
                ItteRNUM += 1
                If ItteRNUMAX < ItteRNUM Then Exit Do
            Loop
            If ctg = True Then gintRoom = ExtraGint
            ctg = False
            If ItteRNUM > ItteRNUMAX Then ItteRNUM = ItteRNUMAX
            If TesuCNT < ItteR(ItteRNUM).TesuCNT Then ItteRNUM -= 1
        End If

        MinCLSFLG = 0
        ' Lessons repeat the class redo walk, copying through tLesClones.
        If ItteLNUMAX > ItteLNUM Then
            LCHGFlg3 += 1 : If LCHGFlg3 > 10000 Then LCHGFlg3 = 1
            Do While TesuCNT >= ItteL(ItteLNUM).TesuCNT And ItteLNUMAX >= ItteLNUM
                If TesuCNT < ItteL(ItteLNUM).TesuCNT Then
                    ItteLNUM += 1
                    If ItteLNUMAX < ItteLNUM Then Exit Do
                    Continue Do
                End If
                If TesuCNT = ItteL(ItteLNUM).TesuCNT Then
                    j = 0
                    ctg = True
                    If gintLesson < ItteL(ItteLNUM).gintLesson Then
                        ExtraGint = ItteL(ItteLNUM).gintLesson
                        tempD = ItteL(ItteLNUM).gintLesson
                        intL = ItteL(ItteLNUM).iNum
                        ReDim Preserve Lesson(ExtraGint + 1)
                        Lesson(ExtraGint + 1).Initialize()
                        ReDim Preserve InLesson2020(ExtraGint + 1)
                        InLesson2020(ExtraGint + 1).Initialize()
                    Else
                        tempD = gintLesson
                        ExtraGint = ItteL(ItteLNUM).gintLesson
                        intL = ItteL(ItteLNUM).iNum
                    End If
                    sItteLWK(intL, tempD)
                    j = Lesson(intL).intNum
                    wkLockByte = Lesson(intL).iLock
                    Lesson(intL) = tLesClones(ItteL(ItteLNUM).Lesson)
                    Lesson(intL).iLock = wkLockByte
                    InLesson2020(intL) = tINClones(ItteL1(ItteLNUM))
                    ItteL(ItteLNUM).gintLesson = wkItteL.gintLesson
                    ItteL(ItteLNUM).Lesson = tLesClones(wkItteL.Lesson)
                    ItteL1(ItteLNUM) = tINClones(wkItteL1)
                    ItteLNUM += 1
                    If ItteLNUMAX < ItteLNUM Then Exit Do
                    Continue Do
                End If
                ItteLNUM += 1
                If ItteLNUMAX < ItteLNUM Then Exit Do
            Loop
            If ctg = True Then gintLesson = ExtraGint
            ctg = False
            If ItteLNUM > ItteLNUMAX Then ItteLNUM = ItteLNUMAX
            If TesuCNT < ItteL(ItteLNUM).TesuCNT Then ItteLNUM -= 1
        End If

        MinCLSFLG = 0
        ' Teachers repeat the class redo walk, copying through the Teach Clones method.
        If ItteTNUMAX > ItteTNUM Then
            TCHGFlg3 += 1 : If TCHGFlg3 > 10000 Then TCHGFlg3 = 1
            Do While TesuCNT >= ItteT(ItteTNUM).TesuCNT And ItteTNUMAX >= ItteTNUM
                If TesuCNT < ItteT(ItteTNUM).TesuCNT Then
                    ItteTNUM += 1
                    If ItteTNUMAX < ItteTNUM Then Exit Do
                    Continue Do
                End If
                If TesuCNT = ItteT(ItteTNUM).TesuCNT Then
                    j = 0
                    ctg = True
                    If gintTeach < ItteT(ItteTNUM).gintTeach Then
                        ExtraGint = ItteT(ItteTNUM).gintTeach
                        tempD = ItteT(ItteTNUM).gintTeach
                        intT = ItteT(ItteTNUM).iNum
                        ReDim Preserve Teach(ExtraGint + 1)
                        Teach(ExtraGint + 1).Initialize()
                        ReDim Preserve InTeach2020(ExtraGint + 1)
                        InTeach2020(ExtraGint + 1).Initialize()
                    Else
                        tempD = gintTeach
                        ExtraGint = ItteT(ItteTNUM).gintTeach
                        intT = ItteT(ItteTNUM).iNum
                    End If
                    sItteTWK(intT, tempD)
                    j = Teach(intT).intNum
                    wkLockByte = Teach(intT).iLock
                    Teach(intT) = ItteT(ItteTNUM).Teach.Clones
                    Teach(intT).iLock = wkLockByte
                    InTeach2020(intT) = tINClones(ItteT1(ItteTNUM))
                    ItteT(ItteTNUM).gintTeach = wkItteT.gintTeach
                    ItteT(ItteTNUM).Teach = wkItteT.Teach.Clones
                    ItteT1(ItteTNUM) = tINClones(wkItteT1)
                    ItteTNUM += 1
                    If ItteTNUMAX < ItteTNUM Then Exit Do
                    Continue Do
                End If
                ItteTNUM += 1
                If ItteTNUMAX < ItteTNUM Then Exit Do
            Loop
            If ctg = True Then gintTeach = ExtraGint
            ctg = False
            If ItteTNUM > ItteTNUMAX Then ItteTNUM = ItteTNUMAX
            If TesuCNT < ItteT(ItteTNUM).TesuCNT Then ItteTNUM -= 1
        End If

        MinCLSFLG = 0
        ' Free-choice course entries repeat the walk; a larger recorded count grows the live array
        ' to that count plus two, as in sItteModosi.
        If ItteSNUMAX > ItteSNUM Then
            Do While TesuCNT >= ItteS(ItteSNUM).TesuCNT And ItteSNUMAX >= ItteSNUM
                '授業数キーの変更が手前にあった場合---------------------------------
                If TesuCNT < ItteS(ItteSNUM).TesuCNT Then
                    ItteSNUM += 1
                    If ItteSNUMAX < ItteSNUM Then Exit Do
                    Continue Do
                End If
                If TesuCNT = ItteS(ItteSNUM).TesuCNT Then
                    ctg = True
                    If gintSJyugyo <> ItteS(ItteSNUM).gintSJyugyo Then MinCLSFLG = 1
                    If gintSJyugyo < ItteS(ItteSNUM).gintSJyugyo Then
                        tempD = ItteS(ItteSNUM).gintSJyugyo
                        intC = ItteS(ItteSNUM).iNum
                        ExtraGint = ItteS(ItteSNUM).gintSJyugyo

                        ReDim Preserve Sentaku(tempD + 2)
                        For i = gintSJyugyo To tempD + 2
                            Sentaku(i).Initialize()
                        Next
                    Else
                        ExtraGint = gintSJyugyo
                        tempD = ItteS(ItteSNUM).gintSJyugyo
                        intC = ItteS(ItteSNUM).iNum
                    End If
                    sItteSWK(intC, ExtraGint)
                    Sentaku(intC) = ItteS(ItteSNUM).Sentaku.Clones
                    ItteS(ItteSNUM).gintSJyugyo = wkItteS(0).gintSJyugyo
                    ItteS(ItteSNUM).Sentaku = wkItteS(0).Sentaku.Clones
                    ItteSNUM += 1
                    If ItteSNUMAX < ItteSNUM Then Exit Do
                    Continue Do
                End If
                ItteSNUM += 1
                If ItteSNUMAX < ItteSNUM Then Exit Do
            Loop
            ' The live entry count becomes the recorded count of the last record swapped.
            If ctg = True Then gintSJyugyo = tempD
            ctg = False
            If ItteSNUM > ItteSNUMAX Then ItteSNUM = ItteSNUMAX
            If TesuCNT < ItteS(ItteSNUM).TesuCNT Then ItteSNUM -= 1
        End If

        MinCLSFLG = 0
        ' Course groups repeat the same walk as free-choice entries.
        If ItteJNUMAX > ItteJNUM Then
            Do While TesuCNT >= ItteJ(ItteJNUM).TesuCNT And ItteJNUMAX >= ItteJNUM
                '授業数キーの変更が手前にあった場合---------------------------------
                If TesuCNT < ItteJ(ItteJNUM).TesuCNT Then
                    ItteJNUM += 1
                    If ItteJNUMAX < ItteJNUM Then Exit Do
                    Continue Do
                End If
                If TesuCNT = ItteJ(ItteJNUM).TesuCNT Then
                    ctg = True
                    If gintJyugyo <> ItteJ(ItteJNUM).gintJyugyo Then MinCLSFLG = 1
                    If gintJyugyo < ItteJ(ItteJNUM).gintJyugyo Then
                        tempD = ItteJ(ItteJNUM).gintJyugyo
                        intC = ItteJ(ItteJNUM).iNum
                        ExtraGint = ItteJ(ItteJNUM).gintJyugyo
                        ReDim Preserve JUGYO(tempD + 2)
                        For i = gintJyugyo To tempD + 2
                            JUGYO(i).Initialize()
                        Next
                    Else
                        ExtraGint = gintJyugyo
                        tempD = ItteJ(ItteJNUM).gintJyugyo
                        intC = ItteJ(ItteJNUM).iNum
                    End If
                    sItteJWK(intC, ExtraGint)
                    JUGYO(intC) = tJYUGYOClones(ItteJ(ItteJNUM).JUGYO)
                    ItteJ(ItteJNUM).gintJyugyo = wkItteJ(0).gintJyugyo
                    ItteJ(ItteJNUM).JUGYO = tJYUGYOClones(wkItteJ(0).JUGYO)
                    ItteJNUM += 1
                    If ItteJNUMAX < ItteJNUM Then Exit Do
                    Continue Do
                End If
                ItteJNUM += 1
                If ItteJNUMAX < ItteJNUM Then Exit Do
            Loop
            If ctg = True Then gintJyugyo = tempD
            ctg = False
            If ItteJNUM > ItteJNUMAX Then ItteJNUM = ItteJNUMAX
            If TesuCNT < ItteJ(ItteJNUM).TesuCNT Then ItteJNUM -= 1
        End If

        ' As in sItteModosi, refreshing is left to the caller when SetAndRepaint is False.
        If SetAndRepaint = True Then sJSSETALL(True)
        If SetAndRepaint = True Then sfrmPaintALL()
        If ItteCount = 0 Or TesuCNT = 0 Then
            mdi2020.Instance.menuItteModosi.Enabled = False
            mdi2020.Instance.menuIttecls.Enabled = False
        End If
        BackFLG = 0

    End Sub

    ''' <summary>
    ''' Returns 1 when the history shows that one position of a course entry differs between the
    ''' live data and a record, otherwise 0. SJKubun = 2 checks free-choice entry JJ in Sentaku
    ''' against ItteS, SJKubun = 1 course group JJ in JUGYO against ItteJ; jnum is the position
    ''' inside the entry, looked up from DD and HH when passed as 0. The records are walked
    ''' backwards from the cursor, so only records of applied steps are consulted.
    ''' </summary>
    Public Function sItteModosiTZN(ByVal SJKubun As Integer, ByVal JJ As Integer, ByVal jnum As Integer, ByVal DD As Integer, ByVal HH As Integer, Optional UseITV As Boolean = False, Optional ITV As Integer = 0) As Integer
        Dim i, j As Integer
        Dim idx As Integer
        Dim idx2 As Integer
        Dim ret As Integer

        ' ITV = 0 without UseITV means that gintItteView decides; passing UseITV = True keeps an
        ' explicit 0, which makes both walks skip and return 0.
        If ITV = 0 And UseITV = False Then ITV = gintItteView
        ret = 0
        ' Nothing to compare when recording is off or no step can be undone.
        If gintItteFLG = 0 OrElse ItteCount = 0 Then
            Return ret
        End If

        idx = ItteCount - 1
        idx2 = JJ

        '生かし授業群時点で不一致
        If ItteSNUM > 0 AndAlso SJKubun = 2 Then
            idx = ItteSNUM
            ' jnum = 0 asks for the first position whose intDnum equals DD and intHnum equals HH;
            ' if none matches, jnum stays 0.
            If jnum = 0 Then
                For i = 1 To Sentaku(idx2).numMAX
                    If Sentaku(idx2).intDnum(i) = DD AndAlso Sentaku(idx2).intHnum(i) = HH Then
                        jnum = i : Exit For
                    End If
                Next i
            End If
            ' ITV = 1 stops at the first record of an earlier step, ITV = 2 keeps going through
            ' all older records; both stop before slot 0, which never holds a record.
            Do While (TesuCNT = ItteS(idx).TesuCNT And idx > 0 And ITV = 1) OrElse (TesuCNT >= ItteS(idx).TesuCNT And idx > 0 And ITV = 2)
                ' Only records of the same entry number are compared; records of other entries are
                ' passed over.
                If idx2 = ItteS(idx).iNum Then
                    ' A different intHnum or intDnum at jnum, or a different intCRLTMAX, is
                    ' reported at once; otherwise every CRLT slot from 1 to the live intCRLTMAX is
                    ' compared field by field.
                    If Sentaku(idx2).intHnum(jnum) <> ItteS(idx).Sentaku.intHnum(jnum) OrElse Sentaku(idx2).intDnum(jnum) <> ItteS(idx).Sentaku.intDnum(jnum) OrElse Sentaku(idx2).intCRLTMAX <> ItteS(idx).Sentaku.intCRLTMAX Then
                        'ID変更or授業数変更
                        ret = 1 : Exit Do
                    End If
                    For j = 1 To Sentaku(idx2).intCRLTMAX
                        If Sentaku(idx2).CRLT(j).intC <> ItteS(idx).Sentaku.CRLT(j).intC OrElse Sentaku(idx2).CRLT(j).intR <> ItteS(idx).Sentaku.CRLT(j).intR OrElse Sentaku(idx2).CRLT(j).intL <> ItteS(idx).Sentaku.CRLT(j).intL _
                        OrElse Sentaku(idx2).CRLT(j).intT <> ItteS(idx).Sentaku.CRLT(j).intT Then
                            ret = 1 : Exit Do
                        End If
                    Next j
                End If
                idx -= 1
            Loop
        End If

        ' Course groups are compared only on the position's intHnum and intDnum, the entry's
        ' intNum and the four fields of CRLT(0).
        If ItteJNUM > 0 AndAlso SJKubun = 1 Then
            idx = ItteJNUM
            If jnum = 0 Then
                For i = 1 To JUGYO(JJ).numMAX
                    If JUGYO(JJ).intDnum(i) = DD AndAlso JUGYO(JJ).intHnum(i) = HH Then jnum = i : Exit For
                Next i
            End If
            Do While (TesuCNT = ItteJ(idx).TesuCNT And idx > 0 And ITV = 1) OrElse (TesuCNT >= ItteJ(idx).TesuCNT And idx > 0 And ITV = 2)
                If JJ = ItteJ(idx).iNum Then
                    If JUGYO(JJ).intHnum(jnum) <> ItteJ(idx).JUGYO.intHnum(jnum) OrElse JUGYO(JJ).intDnum(jnum) <> ItteJ(idx).JUGYO.intDnum(jnum) OrElse JUGYO(JJ).intNum <> ItteJ(idx).JUGYO.intNum _
                    OrElse JUGYO(JJ).CRLT(0).intC <> ItteJ(idx).JUGYO.CRLT(0).intC OrElse JUGYO(JJ).CRLT(0).intR <> ItteJ(idx).JUGYO.CRLT(0).intR OrElse JUGYO(JJ).CRLT(0).intL <> ItteJ(idx).JUGYO.CRLT(0).intL _
                    OrElse JUGYO(JJ).CRLT(0).intT <> ItteJ(idx).JUGYO.CRLT(0).intT Then
                        ret = 1 : Exit Do
                    End If
                End If
                idx -= 1
            Loop
        End If
        Return ret
    End Function


    ''' <summary>
    ''' Snapshot of the basic settings; its field list must stay in step with ItteKIHONTBLClones,
    ''' sItteK, sItteKWK and the restore code in both swap routines.
    ''' </summary>
    Structure ItteKIHONTBL '基本情報
        ' #TYPE# ItteKIHONTBL
        ' #INCLUDE# <180:基本情報>
        Dim TesuCNT As Integer
        Dim gintGakko() As Integer
        Dim gstrGName As String
        Dim gintHiruyasumi As Integer
        Dim gstrJName As String
        Dim gintDay As Integer
        Dim gstrDay() As String
        Dim gintHour As Integer
        Dim gstrHour() As String
        Dim gintMAX As Integer
        Dim gstrLHRname As String
        Dim gintKihon As Define.tbl1416
        ''' <summary>
        ''' Allocates gintGakko with seven elements, 0 to 6, and initializes gintKihon; gstrDay and
        ''' gstrHour stay Nothing until a snapshot assigns them, and sItteCLEAR tests gintGakko for
        ''' Nothing to find slots that still need this call.
        ''' </summary>
        Public Sub Initialize()
            ReDim gintGakko(6)
            gintKihon.Initialize()
        End Sub
    End Structure

    ''' <summary>
    ''' Snapshot of the option settings, copied field by field by ItteOPTTBLClones, sItteO and
    ''' sItteOWK.
    ''' </summary>
    Structure ItteOPTTBL '選択肢
        ' #TYPE# ItteOPTTBL
        ' #INCLUDE# <19Aa:ー選択肢入力するで>
        Dim TesuCNT As Integer
        Dim gintOPTKamMAX As Integer
        Dim gintOPTAfterCLMAX As Integer
        Dim gintOPTAfterTEMAX As Integer
        Dim gintOPTKam(,) As Integer '設定1
        Dim gintOPTAfterCLs(,) As Integer '設定1
        Dim gintOPTAfterTEs(,) As Integer '設定2
        Dim gintSIKO As Integer '設定3
        Dim gintABC As Integer '設定4
        Dim gintONAJI As Integer '設定4
        Dim gintOBIFLG As Integer '設定５
        Dim gintOPTMAX As Integer '設定6
        Dim gintOPTREN As Integer '設定7
        Dim gintOPTRENBRK As Integer '設定7-2
        Dim gintOPTDBLV As Integer '設定8
        Dim gintOPTGOZEN As Integer '設定5　21:00
        Dim gintOPTYOKO As Integer '設定５
        Dim gintTCLSRen As Integer
        Dim gintOPTMASK As Define.tbl1416

        ''' <summary>
        ''' Sizes the three 2-D arrays to 4 by 101, indexes 0 to 3 and 0 to 100, which are the
        ''' bounds sItteOWK copies element by element.
        ''' </summary>
        Public Sub Initialize()
            ReDim Preserve gintOPTKam(3, 100)
            ReDim Preserve gintOPTAfterCLs(3, 100)
            ReDim Preserve gintOPTAfterTEs(3, 100)
            gintOPTMASK.Initialize()
        End Sub

        ''' <summary>
        ''' MemberwiseClone copies every field, then gintOPTMASK.iNM and gintOPTKam are replaced by
        ''' their own clones in the copy.
        ''' </summary>
        Public Function Clones() As ItteOPTTBL
            Dim ret As ItteOPTTBL = DirectCast(MemberwiseClone(), ItteOPTTBL)
            ret.gintOPTMASK.iNM = gintOPTMASK.iNM.Clone
            ret.gintOPTKam = gintOPTKam.Clone
            Return ret
        End Function

    End Structure

    ''' <summary>
    ''' Class record: TesuCNT is the step, gintClass the class count when the record was written and
    ''' iNum the number of the class the data belongs to.
    ''' </summary>
    Structure ItteClassTBL 'クラス（Structure追加しないとOK)
        ' #TYPE# ItteClassTBL
        ' #INCLUDE# <ClassTBL.INC>
        Dim TesuCNT As Integer
        Dim gintClass As Integer
        Dim iNum As Integer 'クラスNO
        Dim Class_Renamed As Define.tblClass
        ''' <summary>
        ''' Only the embedded class data is initialized; the recorders and sItteCLEAR test its
        ''' iOPT.iNM for Nothing to find slots that still need this call.
        ''' </summary>
        Public Sub Initialize()
            Class_Renamed.Initialize()
        End Sub

    End Structure

    ''' <summary>
    ''' Same layout for rooms, with gintRoom holding the room count when the record was written.
    ''' </summary>
    Structure ItteRoomTBL '部屋
        ' #TYPE# ItteRoomTBL
        ' #INCLUDE# <RoomTBL.INC>
        Dim TesuCNT As Integer
        Dim gintRoom As Integer
        Dim iNum As Integer
        Dim Room As Define.tblClass
        Public Sub Initialize()
            Room.Initialize()
        End Sub
    End Structure

    ''' <summary>
    ''' Same layout for lessons, with gintLesson holding the lesson count when the record was
    ''' written.
    ''' </summary>
    Structure ItteLessonTBL '授業
        ' #TYPE# ItteLessonTBL
        ' #INCLUDE# <LessonTBL.INC>
        Dim TesuCNT As Integer
        Dim gintLesson As Integer
        Dim iNum As Integer
        Dim Lesson As Define.tblLesson
        Public Sub Initialize()
            Lesson.Initialize()
        End Sub
    End Structure

    ''' <summary>
    ''' Same layout for teachers, with gintTeach holding the teacher count when the record was
    ''' written.
    ''' </summary>
    Structure ItteTeachTBL '教師
        ' #TYPE# ItteTeachTBL
        ' #INCLUDE# <TeachTBL.INC>
        Dim TesuCNT As Integer
        Dim gintTeach As Integer
        Dim iNum As Integer
        Dim Teach As Define.tblTeach
        Public Sub Initialize()
            Teach.Initialize()
        End Sub
    End Structure

    ''' <summary>
    ''' Free-choice course record; gintSJyugyo is the entry count when the record was written, and
    ''' sItteCLEAR tests Sentaku.iOPT for Nothing to find slots that need initializing.
    ''' </summary>
    Structure ItteSentakuTBL '受講生徒
        ' #TYPE# ItteSentakuTBL
        ' #INCLUDE# <SentakuTBL(自由選択).INC>
        Dim TesuCNT As Integer
        Dim gintSJyugyo As Integer
        Dim iNum As Integer
        Dim Sentaku As Define2.TblAllJYUGYO
        Public Sub Initialize()
            Sentaku.Initialize()
        End Sub

    End Structure

    ''' <summary>
    ''' Course-group record; gintJyugyo is the entry count when the record was written, and
    ''' JUGYO.iOPT being Nothing marks a slot that still needs initializing.
    ''' </summary>
    Structure ItteJugyoTBL '授業群
        ' #TYPE# ItteJugyoTBL
        ' #INCLUDE# <JugyoTBL.INC>
        Dim TesuCNT As Integer
        Dim gintJyugyo As Integer
        Dim iNum As Integer
        Dim JUGYO As Define2.TblAllJYUGYO
        Public Sub Initialize()
            JUGYO.Initialize()
        End Sub

    End Structure

End Module
