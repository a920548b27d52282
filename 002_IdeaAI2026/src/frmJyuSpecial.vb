' Provides a teacher grid where a number of morning-off, afternoon-off or full-day-off days can be
' entered for each teacher, and turns those numbers into special lessons in the shared timetable
' data. On load, the grid lists each teacher from the shared Teach array and fills the three
' day-count dropdowns with 1 to gintDay; a paste reloads it. The add button first makes sure the
' three special lessons exist. It then reuses the class and room a teacher already holds for that
' kind, or picks or creates a numbered class with room to spare plus a matching room, and appends
' JUGYO entries sized by period counts. The helpers work on the shared global arrays and counters,
' growing each array by one before filling the new last slot, and the add ends by refreshing
' shared state and repainting.
Imports System.Windows.Forms
Imports IdeaAI2026.Define


Public Class frmJyuSpecial

    Private Shared _instance As frmJyuSpecial
    Private JyuSpecialHiruyasumi As Integer
    Public Shared ReadOnly Property Instance() As frmJyuSpecial
        Get
            ' A closed MDI child is disposed, so after Close the next access to Instance builds a
            ' fresh form instead of returning the disposed one.
            If _instance Is Nothing OrElse _instance.IsDisposed Then
                _instance = New frmJyuSpecial
            End If
            Return _instance
        End Get
    End Property

    ''' <summary>
    ''' Makes the form a child of the shared MDI parent and shows that parent, so creating the form
    ''' through Instance is enough to display it inside the main window.
    ''' </summary>
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

        Me.MdiParent = mdi2020.Instance
        mdi2020.Instance.Show()


    End Sub

    ''' <summary>
    ''' The grid is filled before row height and column widths are set, so the widths can fit the
    ''' teacher names just written into column 0.
    ''' </summary>
    Private Sub frmJyuSpecial_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Call AI2020.PrepareSJ_KYU()

        DGVLoad()

        FandS.DGVRowH(DGVTeachSet, 18)
        FandS.DGVColWidAdjust(DGVTeachSet)

    End Sub

    ''' <summary>
    ''' Rebuilds the grid from the shared teacher list: row j - 1 holds teacher j, since Teach is
    ''' read from index 1, and one more row is added. Each of the three dropdown columns offers an
    ''' empty entry followed by 1 to gintDay; with gintDay 5 the choices are blank, 1, 2, 3, 4 and
    ''' 5.
    ''' </summary>
    Public Sub DGVLoad()

        Dim j As Integer
        DGVTeachSet.SuspendLayout()
        DGVTeachSet.RowCount = gintTeach + 1

        Dim KYU_G_Z As Integer = gintDay
        Dim KYU_G_G As Integer = gintDay
        Dim KYU_ALL As Integer = gintDay

        ' The lists are cleared first because DGVLoad also runs after a paste, and adding again
        ' would duplicate every choice.
        ColumnKYUGOZEN.Items.Clear()
        ColumnKYUAllDay.Items.Clear()
        ColumnKYUGOGO.Items.Clear()

        ColumnKYUGOZEN.Items.Add("")
        For j = 1 To KYU_G_Z
            ColumnKYUGOZEN.Items.Add(j.ToString)
        Next

        ColumnKYUGOGO.Items.Add("")
        For j = 1 To KYU_G_G
            ColumnKYUGOGO.Items.Add(j.ToString)
        Next

        ColumnKYUAllDay.Items.Add("")
        For j = 1 To KYU_ALL
            ColumnKYUAllDay.Items.Add(j.ToString)
        Next

        For j = 1 To gintTeach

            DGVTeachSet.Rows(j - 1).Cells(0).Value = Trim(Teach(j).strName)

        Next
        ' With no teachers the first RowCount gives a single row; this sets the grid to two rows
        ' instead.
        If gintTeach = 0 Then
            DGVTeachSet.RowCount = 2
        End If

        DGVTeachSet.ResumeLayout()

        JyuSpecialHiruyasumi = gintHiruyasumi


    End Sub

    Private Sub ButtonClose_Click(sender As Object, e As EventArgs) Handles ButtonClose.Click

        Me.Close()

    End Sub
    ''' <summary>
    ''' Order matters here. The three lessons are found or created first so their indexes exist,
    ''' then the teachers' existing class links are read, then the grid, and only after that are
    ''' classes, rooms and lessons made, in one pass per kind of leave.
    ''' </summary>
    Private Sub ButtonAdd_Click(sender As Object, e As EventArgs) Handles ButtonAdd.Click

        Dim HanAndALLDAYLessonIndex As Integer
        Dim HanAndALLDAYClassIndex As Integer
        Dim HanAndALLDAYRoomIndex As Integer

        Dim TeachHAI_Kama As Integer
        Dim TeachHA_Kama As Integer
        Dim TeachHA_hirume As Integer

        Dim i As Integer

        TesuCNT += 1

        ItteCount += 1
        gintUpdateFlg = 1

        Call sItteJ(gintJyugyo)

        ' Each lookup sets its index only on a match; otherwise the Add call creates the lesson
        ' and returns its new index. After these three steps all three lesson indexes are valid.
        ' Kind 0 is 午前休, kind 1 is 午後休 and kind 2 is 全休.
        If FindHanAndALLDAYLesson(0, HanAndALLDAYLessonIndex) = False Then
            Call AddHanAndALLDAYLesson(0, HanAndALLDAYLessonIndex)
        End If
        If FindHanAndALLDAYLesson(1, TeachHA_Kama) = False Then
            Call AddHanAndALLDAYLesson(1, TeachHA_Kama)
        End If
        If FindHanAndALLDAYLesson(2, TeachHA_hirume) = False Then
            Call AddHanAndALLDAYLesson(2, TeachHA_hirume)
        End If

        ' Maps each teacher key to the class index of the first entry found for that teacher under
        ' each of the three lessons. TryAdd keeps that first class and ignores later entries for
        ' the same teacher.
        Dim dicTeachHAI_Kama As New Concurrent.ConcurrentDictionary(Of Integer, Integer)
        Dim dicTeachHA_Kama As New Concurrent.ConcurrentDictionary(Of Integer, Integer)
        Dim dicTeachHA_hirume As New Concurrent.ConcurrentDictionary(Of Integer, Integer)

        For Each kvpTeacherkyu In Dic_Kyu_Teachers
            For Each kvpTeacherElement In kvpTeacherkyu.Value
                Select Case kvpTeacherElement.CRLT.intL
                    Case HanAndALLDAYLessonIndex
                        dicTeachHAI_Kama.TryAdd(kvpTeacherkyu.Key, kvpTeacherElement.CRLT.intC)
                    Case TeachHA_Kama
                        dicTeachHA_Kama.TryAdd(kvpTeacherkyu.Key, kvpTeacherElement.CRLT.intC)
                    Case TeachHA_hirume
                        dicTeachHA_hirume.TryAdd(kvpTeacherkyu.Key, kvpTeacherElement.CRLT.intC)
                End Select
            Next
        Next

        Dim dicTeachHAI_Class As New Concurrent.ConcurrentDictionary(Of Integer, Integer)
        Dim dicTeachHA_Class As New Concurrent.ConcurrentDictionary(Of Integer, Integer)
        Dim dicTeachHA_hirume_Class As New Concurrent.ConcurrentDictionary(Of Integer, Integer)
        Dim dicTeachHAI_Room As New Concurrent.ConcurrentDictionary(Of Integer, Integer)
        Dim dicTeachHA_Room As New Concurrent.ConcurrentDictionary(Of Integer, Integer)
        Dim dicTeachHA_hirume_Room As New Concurrent.ConcurrentDictionary(Of Integer, Integer)

        Dim dicTeachHAI_KamaAllDay As New Concurrent.ConcurrentDictionary(Of Integer, Integer)
        Dim dicTeachHA_KamaAllDay As New Concurrent.ConcurrentDictionary(Of Integer, Integer)
        Dim dicTeachHA_hirumeAllDay As New Concurrent.ConcurrentDictionary(Of Integer, Integer)

        Dim intHAI_KamanNum As Integer = 1
        Dim intHA_KamaNum As Integer = 1
        Dim intHA_hirumeNum As Integer = 1

        Dim intHAI_Kama As Integer = 1
        Dim intHA_Kama As Integer = 1
        Dim intHA_hirume As Integer = 1

        ' Cells 1, 2 and 3 of row i - 1 hold the day counts for teacher i, for kinds 0, 1 and 2.
        ' Only values that parse as an integer above zero are kept, so a blank dropdown entry is
        ' skipped; an exception on a row skips the rest of that row's cells.
        For i = 1 To gintTeach

            Try
                If DGVTeachSet.Rows(i - 1).Cells(1).Value IsNot Nothing AndAlso Not IsDBNull(DGVTeachSet.Rows(i - 1).Cells(1).Value) Then
                    Dim strTEMP As String = CStr(DGVTeachSet.Rows(i - 1).Cells(1).Value)
                    Dim intValue As Integer
                    If Integer.TryParse(strTEMP, intValue) AndAlso intValue > 0 Then dicTeachHAI_KamaAllDay.TryAdd(i, intValue)
                End If

                If DGVTeachSet.Rows(i - 1).Cells(2).Value IsNot Nothing AndAlso Not IsDBNull(DGVTeachSet.Rows(i - 1).Cells(2).Value) Then
                    Dim strTEMP As String = CStr(DGVTeachSet.Rows(i - 1).Cells(2).Value)
                    Dim intValue As Integer
                    If Integer.TryParse(strTEMP, intValue) AndAlso intValue > 0 Then dicTeachHA_KamaAllDay.TryAdd(i, intValue)
                End If

                If DGVTeachSet.Rows(i - 1).Cells(3).Value IsNot Nothing AndAlso Not IsDBNull(DGVTeachSet.Rows(i - 1).Cells(3).Value) Then
                    Dim strTemp As String = CStr(DGVTeachSet.Rows(i - 1).Cells(3).Value)
                    Dim intValue As Integer
                    If Integer.TryParse(strTemp, intValue) AndAlso intValue > 0 Then dicTeachHA_hirumeAllDay.TryAdd(i, intValue)
                End If
            Catch ex As Exception
                Continue For
            End Try
        Next

        Call sItteJ(gintJyugyo)

        ' Kind 0 pass. A teacher who already holds a class under the 午前休 lesson keeps that class
        ' and its room, taken from a clone of the stored CRLT. Any other teacher is placed in a
        ' numbered class.
        If dicTeachHAI_KamaAllDay.Count > 0 Then
            For Each kvpTeach In dicTeachHAI_KamaAllDay
                Dim index As Integer
                Dim teachKey As Integer = kvpTeach.Key
                Dim CountNumber As Integer = kvpTeach.Value
                If dicTeachHAI_Kama.ContainsKey(teachKey) Then
                    Dim foundListHAI_kama As List(Of TeacherKyuAH)
                    If Dic_Kyu_Teachers.TryGetValue(teachKey, foundListHAI_kama) Then
                        ' A match is present because dicTeachHAI_Kama was built from this same
                        ' list with the same lesson index.
                        index = foundListHAI_kama.FindIndex(Function(wkinside As TeacherKyuAH) wkinside.CRLT.intL = HanAndALLDAYLessonIndex)
                        Dim CRLT_From_kyuKama As TeacherKyuAH = foundListHAI_kama(index)

                        Dim wkCRLT As tblCRLT = CRLT_From_kyuKama.CRLT.Clones

                        HanAndALLDAYClassIndex = wkCRLT.intC
                        HanAndALLDAYRoomIndex = wkCRLT.intR

                    End If

                Else
                    ' Walks 午前休１, 午前休２ and so on. While the numbered class is missing, or already
                    ' holds 20 or more teachers, a full existing class moves on to the next number
                    ' and a missing one is created with this teacher in it. Right after creation
                    ' the class is found with one member, which ends the loop. Example: 午前休１ with
                    ' 20 teachers and no 午前休２ yields a new class 午前休２.
                    Dim intCount As Integer = 1
                    Do While FindHANAndALLDAYClass(0, intCount, HanAndALLDAYClassIndex, gintClass, Class_Renamed) = False OrElse (Dic_Kyu_Class.ContainsKey(HanAndALLDAYClassIndex) AndAlso Not (Dic_Kyu_Class(HanAndALLDAYClassIndex).Count < 20))
                        If FindHANAndALLDAYClass(0, intCount, HanAndALLDAYClassIndex, gintClass, Class_Renamed) Then
                            intCount += 1
                        Else
                            'add 先生分の午前休クラスがない場合
                            Call AddHANandALLDAYClass(0, intCount, HanAndALLDAYClassIndex)
                            Dic_Kyu_Class.TryAdd(HanAndALLDAYClassIndex, New HashSet(Of Integer))
                            Dic_Kyu_Class(HanAndALLDAYClassIndex).Add(teachKey)
                        End If
                    Loop
                    ' The room takes the number the class loop stopped at. It is looked up by name
                    ' in Room with the same finder and created if absent.
                    If FindHANAndALLDAYClass(0, intCount, HanAndALLDAYRoomIndex, gintRoom, Room) = False Then
                        Call AddHANandALLDAYRoom(0, intCount, HanAndALLDAYRoomIndex)
                    End If

                End If
                ' Adds the teacher to the class's set. A teacher already added inside the loop is
                ' not counted twice, because HashSet ignores duplicates.
                If Dic_Kyu_Class.ContainsKey(HanAndALLDAYClassIndex) = False Then
                    Dic_Kyu_Class.TryAdd(HanAndALLDAYClassIndex, New HashSet(Of Integer))
                End If

                Dic_Kyu_Class(HanAndALLDAYClassIndex).Add(teachKey)

                ' Creates the lesson entries covering CountNumber morning-off days for this
                ' teacher, in the chosen class and room.
                Call CreateHANandALLDAYJYUGYO(0, HanAndALLDAYClassIndex, HanAndALLDAYRoomIndex, HanAndALLDAYLessonIndex, teachKey, CountNumber)

            Next

        End If

        ' Kind 1 pass, with the same steps as kind 0 but using the 午後休 lesson, classes and rooms.
        If dicTeachHA_KamaAllDay.Count > 0 Then
            For Each kvpTeach In dicTeachHA_KamaAllDay
                Dim index As Integer
                Dim teachKey As Integer = kvpTeach.Key
                Dim CountNumber As Integer = kvpTeach.Value

                If dicTeachHA_Kama.ContainsKey(teachKey) Then
                    Dim foundListHA_kama As List(Of TeacherKyuAH)
                    If Dic_Kyu_Teachers.TryGetValue(teachKey, foundListHA_kama) Then
                        index = foundListHA_kama.FindIndex(Function(wkinside As TeacherKyuAH) wkinside.CRLT.intL = TeachHA_Kama)

                        Dim CRLT_From_KyuKama As TeacherKyuAH = foundListHA_kama(index)

                        Dim wkCRLT As tblCRLT = CRLT_From_KyuKama.CRLT.Clones

                        HanAndALLDAYClassIndex = wkCRLT.intC
                        HanAndALLDAYRoomIndex = wkCRLT.intR

                    End If

                Else
                    Dim intCount As Integer = 1
                    Do While FindHANAndALLDAYClass(1, intCount, HanAndALLDAYClassIndex, gintClass, Class_Renamed) = False OrElse (Dic_Kyu_Class.ContainsKey(HanAndALLDAYClassIndex) AndAlso Not (Dic_Kyu_Class(HanAndALLDAYClassIndex).Count < 20))
                        If FindHANAndALLDAYClass(1, intCount, HanAndALLDAYClassIndex, gintClass, Class_Renamed) Then
                            intCount += 1
                        Else
                            'add 先生分の午後休クラスがない場合
                            Call AddHANandALLDAYClass(1, intCount, HanAndALLDAYClassIndex)
                            Dic_Kyu_Class.TryAdd(HanAndALLDAYClassIndex, New HashSet(Of Integer))
                            Dic_Kyu_Class(HanAndALLDAYClassIndex).Add(teachKey)
                        End If
                    Loop

                    If FindHANAndALLDAYClass(1, intCount, HanAndALLDAYRoomIndex, gintRoom, Room) = False Then
                        Call AddHANandALLDAYRoom(1, intCount, HanAndALLDAYRoomIndex)
                    End If

                End If
                If Dic_Kyu_Class.ContainsKey(HanAndALLDAYClassIndex) = False Then
                    Dic_Kyu_Class.TryAdd(HanAndALLDAYClassIndex, New HashSet(Of Integer))
                End If

                Dic_Kyu_Class(HanAndALLDAYClassIndex).Add(teachKey)

                Call CreateHANandALLDAYJYUGYO(1, HanAndALLDAYClassIndex, HanAndALLDAYRoomIndex, TeachHA_Kama, teachKey, CountNumber)

            Next
        End If

        ' Kind 2 pass, with the same steps but using the 全休 lesson, classes and rooms.
        If dicTeachHA_hirumeAllDay.Count > 0 Then
            For Each kvpTeach In dicTeachHA_hirumeAllDay
                Dim index As Integer
                Dim teachKey As Integer = kvpTeach.Key
                Dim CountNumber As Integer = kvpTeach.Value
                If dicTeachHA_hirume.ContainsKey(teachKey) Then
                    Dim foundListHA_Hirume As List(Of TeacherKyuAH)
                    If Dic_Kyu_Teachers.TryGetValue(teachKey, foundListHA_Hirume) Then
                        index = foundListHA_Hirume.FindIndex(Function(wkinside As TeacherKyuAH) wkinside.CRLT.intL = TeachHA_hirume)
                        Dim CRLT_From_KyuHirume As TeacherKyuAH = foundListHA_Hirume(index)
                        Dim wkCRLT As tblCRLT = CRLT_From_KyuHirume.CRLT.Clones


                        HanAndALLDAYClassIndex = wkCRLT.intC
                        HanAndALLDAYRoomIndex = wkCRLT.intR

                    End If

                Else
                    Dim intCount As Integer = 1
                    Do While FindHANAndALLDAYClass(2, intCount, HanAndALLDAYClassIndex, gintClass, Class_Renamed) = False OrElse (Dic_Kyu_Class.ContainsKey(HanAndALLDAYClassIndex) AndAlso Not (Dic_Kyu_Class(HanAndALLDAYClassIndex).Count < 20))
                        If FindHANAndALLDAYClass(2, intCount, HanAndALLDAYClassIndex, gintClass, Class_Renamed) Then
                            intCount += 1
                        Else
                            'add 先生分の全休クラスがない場合
                            Call AddHANandALLDAYClass(2, intCount, HanAndALLDAYClassIndex)
                            Dic_Kyu_Class.TryAdd(HanAndALLDAYClassIndex, New HashSet(Of Integer))
                            Dic_Kyu_Class(HanAndALLDAYClassIndex).Add(teachKey)
                        End If
                    Loop

                    If FindHANAndALLDAYClass(2, intCount, HanAndALLDAYRoomIndex, gintRoom, Room) = False Then
                        Call AddHANandALLDAYRoom(2, intCount, HanAndALLDAYRoomIndex)
                    End If

                End If
                If Dic_Kyu_Class.ContainsKey(HanAndALLDAYClassIndex) = False Then
                    Dic_Kyu_Class.TryAdd(HanAndALLDAYClassIndex, New HashSet(Of Integer))
                End If

                Dic_Kyu_Class(HanAndALLDAYClassIndex).Add(teachKey)

                Call CreateHANandALLDAYJYUGYO(2, HanAndALLDAYClassIndex, HanAndALLDAYRoomIndex, TeachHA_hirume, teachKey, CountNumber)

            Next
        End If

        ' Runs only after all three passes, so the shared refresh, the repeated preparation and
        ' the repaint all see every new class, room and lesson.
        Call MainAndSub.sJSSETALL(True)

        '空き情報をクリアするため
        Call AI2020.PrepareSJ_KYU()

        Call MainAndSub.sfrmPaintALL()

        MessageBox.Show(mdi2020.Instance, "追加が完了しました。", Me.Text, MessageBoxButtons.OK)

    End Sub

    ''' <summary>
    ''' Appends one or more JUGYO entries for teacher TT, covering wkcount days of the given kind,
    ''' all placed in class CC, room RR and lesson LL. Each day spans wkHour consecutive periods,
    ''' and one entry holds at most wkMax periods.
    ''' </summary>
    Private Sub CreateHANandALLDAYJYUGYO(ByVal FLG As Integer, ByVal CC As Integer, ByVal RR As Integer, ByVal LL As Integer, ByVal TT As Integer, wkcount As Integer)

        'FLG 0:午前休,1:午後休,2:全休
        Dim i As Integer

        Dim JYUGYOCount As Integer

        Dim JYUSpecialAdd As String = ""

        Select Case FLG
            Case 0
                JYUSpecialAdd = "午前休"
            Case 1
                JYUSpecialAdd = "午後休"
            Case 2
                JYUSpecialAdd = "全休"
        End Select


        ' The teacher name is appended only for an index inside the teacher list, giving names
        ' such as 午前休_ followed by the name.
        If TT <= gintTeach Then
            JYUSpecialAdd = JYUSpecialAdd & "_" & Teach(TT).strName
        End If

        ' When no lunch position is set, the morning is taken as 4 periods, the same default
        ' AddHanAndALLDAYLesson uses.
        Dim HiruyasumiJyugyoCount As Integer
        If gintHiruyasumi <= 0 Then
            HiruyasumiJyugyoCount = 4
        Else
            HiruyasumiJyugyoCount = gintHiruyasumi
        End If

        Dim wkMax As Integer
        Dim wkHour As Integer
        Dim wkGOHirume As Integer
        ' wkMax is the largest multiple of wkHour not above 32, so a single entry never splits a
        ' day. Example: a 4-period morning gives 32, and a 7-period full day gives 32 - 4 = 28.
        Select Case FLG
            Case 0
                If 32 Mod HiruyasumiJyugyoCount = 0 Then
                    wkMax = 32
                Else
                    wkMax = 32 - 32 Mod HiruyasumiJyugyoCount
                End If
                wkHour = HiruyasumiJyugyoCount
            Case 1
                ' No lesson is made when there are no afternoon periods, because Mod by zero throws.
                If gintHour <= HiruyasumiJyugyoCount Then Exit Sub
                If 32 Mod (gintHour - HiruyasumiJyugyoCount) = 0 Then
                    wkMax = 32
                Else
                    wkMax = 32 - 32 Mod (gintHour - HiruyasumiJyugyoCount)
                End If
                wkHour = gintHour - HiruyasumiJyugyoCount
            Case 2
                If 32 Mod gintHour = 0 Then
                    wkMax = 32
                Else
                    wkMax = 32 - 32 Mod gintHour
                End If
                wkHour = gintHour
            Case Else
                wkHour = 1
        End Select

        ' The total is wkcount * wkHour; beyond wkMax it is split over several lessons. Example: 6
        ' full days at wkHour 6 gives 36 > 30, so Int(35 / 30) + 1 = 2 lessons, with numMAX 30 and
        ' 6.
        If Not (wkcount * wkHour) <= wkMax Then
            JYUGYOCount = CInt(Int((wkcount * wkHour - 1) / wkMax) + 1)
        Else
            JYUGYOCount = 1
        End If

        For i = 1 To JYUGYOCount

            ' Grows JUGYO by one. The second check keeps the array long enough if its length had
            ' fallen behind the counter, since slot gintJyugyo must exist before it is written.
            Array.Resize(JUGYO, JUGYO.Length + 1)

            gintJyugyo = gintJyugyo + 1
            'add
            If JUGYO.Length <= gintJyugyo Then
                Array.Resize(JUGYO, gintJyugyo + 1)
            End If

            JUGYO(gintJyugyo) = New tblAllJYUGYO(True)

            ' Each entry gets its own copy of the base option table, so later edits to it leave
            ' gintKihon unchanged.
            JUGYO(gintJyugyo).iOPT = CType(gintKihon.iNM.Clone(), Integer(,))

            JUGYO(gintJyugyo).strName = JYUSpecialAdd
            JUGYO(gintJyugyo).strName1 = JYUSpecialAdd
            JUGYO(gintJyugyo).strName2 = JYUSpecialAdd

            ' Every entry except the last is full, and the last takes the remainder. Example: 10
            ' mornings of 4 periods is 40 > 32, giving Int(39 / 32) + 1 = 2 entries of 32 and 8.
            If i < JYUGYOCount Then
                JUGYO(gintJyugyo).numMAX = wkMax
            Else
                JUGYO(gintJyugyo).numMAX = wkcount * wkHour - wkMax * (i - 1)
            End If

            ' Marks ○ at each of the first numMAX positions of jFlg; the Mid assignment overwrites
            ' characters in place without changing the string's length.
            For j = 1 To JUGYO(gintJyugyo).numMAX
                Mid(JUGYO(gintJyugyo).CRLT(0).jFlg, j, 1) = "○"
            Next

            ' Groups the periods into blocks of wkHour. intJnum holds the first period of the
            ' block, and intHOPT is 11 at a block's start, 13 at its end and 12 in between.
            ' Example with wkHour 4: periods 1 to 4 get 11, 12, 12, 13, and period 5 starts a new
            ' block with 11. With wkHour 1 the start test wins, so every period gets 11.
            Dim stCount As Short
            stCount = 1
            For j = 1 To JUGYO(gintJyugyo).numMAX
                If j = stCount + wkHour Then
                    stCount = CShort(j)
                End If
                JUGYO(gintJyugyo).intNKJH(j).intJnum = stCount
                JUGYO(gintJyugyo).intNKJH(j).intKnum = CShort(j)
                If j = stCount Then
                    JUGYO(gintJyugyo).intNKJH(j).intHOPT = 11
                ElseIf j = stCount + wkHour - 1 Then
                    JUGYO(gintJyugyo).intNKJH(j).intHOPT = 13
                Else
                    JUGYO(gintJyugyo).intNKJH(j).intHOPT = 12
                End If

            Next

            ' Only slot 0 of CRLT is filled, linking the entry to its class, room, lesson and
            ' teacher.
            JUGYO(gintJyugyo).CRLT(0).intC = CC
            JUGYO(gintJyugyo).CRLT(0).intR = RR
            JUGYO(gintJyugyo).CRLT(0).intL = LL
            JUGYO(gintJyugyo).CRLT(0).intT = TT

        Next

    End Sub

    ''' <summary>
    ''' Looks for the class or room named after the kind plus vCInd in full-width digits (for
    ''' example, 2 gives 午前休２) among entries 1 to wkINTtbClass of the given array. On a match, index
    ''' is set to the first matching entry; on a miss it is left unchanged, so callers must check
    ''' the result.
    ''' </summary>
    Private Function FindHANAndALLDAYClass(ByVal FLG As Integer, ByVal vCInd As Integer, ByRef index As Integer, ByVal wkINTtbClass As Integer, ByVal artbClass() As tblClass) As Boolean

        'FLG 0:午前休,1:午後休,2:全休

        Dim HANAndALLDAYClassName As String = ""

        Select Case FLG
            Case 0
                HANAndALLDAYClassName = "午前休"
            Case 1
                HANAndALLDAYClassName = "午後休"
            Case 2
                HANAndALLDAYClassName = "全休"
        End Select

        ' StrConv with vbWide and the Japanese locale turns the digits into full-width characters,
        ' matching the names AddHANandALLDAYClass and AddHANandALLDAYRoom build.
        HANAndALLDAYClassName = HANAndALLDAYClassName & StrConv(vCInd.ToString, vbWide, &H411)
        For i As Integer = 1 To wkINTtbClass

            If artbClass(i).strName = HANAndALLDAYClassName Then
                index = i
                Return True
            End If

        Next
        Return False

    End Function

    ''' <summary>
    ''' Appends a new class at gintClass + 1 and returns that number in index. Class_Renamed and
    ''' InClass2020 grow together so both stay indexed by the same class number. sItteC runs on the
    ''' old count, before it is raised.
    ''' </summary>
    Private Sub AddHANandALLDAYClass(ByVal FLG As Integer, ByVal count As Integer, ByRef index As Integer)

        'FLG 0:午前休,1:午後休,2:全休

        sItteC(gintClass)
        gintClass += 1

        Array.Resize(Class_Renamed, Class_Renamed.Length + 1)
        Array.Resize(InClass2020, InClass2020.Length + 1)

        Class_Renamed(gintClass) = New tblClass(True)

        Dim HANAndALLDAYClassName As String = ""

        Select Case FLG
            Case 0
                HANAndALLDAYClassName = "午前休"
            Case 1
                HANAndALLDAYClassName = "午後休"
            Case 2
                HANAndALLDAYClassName = "全休"
        End Select

        HANAndALLDAYClassName = HANAndALLDAYClassName & StrConv(count.ToString, vbWide, &H411)
        Class_Renamed(gintClass) = New tblClass(True)
        Class_Renamed(gintClass).intNum = gintClass
        Class_Renamed(gintClass).strName = HANAndALLDAYClassName
        Class_Renamed(gintClass).strName1 = HANAndALLDAYClassName
        Class_Renamed(gintClass).strName2 = HANAndALLDAYClassName
        Class_Renamed(gintClass).intSpecialP = 1
        Class_Renamed(gintClass).intSchool = GintGakkoFLG
        Class_Renamed(gintClass).intLEN = 1

        'iOPT変更
        Class_Renamed(gintClass).iOPT.iNM = CType(gintKihon.iNM.Clone(), Integer(,))
        InClass2020(gintClass) = New TblIN2020(True)
        index = gintClass

    End Sub
    ''' <summary>
    ''' Works like AddHANandALLDAYClass but for rooms: Room and InRoom2020 grow together and index
    ''' returns the new room number. The room gets intLEN 20, where the class gets 1.
    ''' </summary>
    Private Sub AddHANandALLDAYRoom(ByVal FLG As Integer, ByVal count As Integer, ByRef index As Integer)

        'FLG 0:午前休,1:午後休,2:全休

        sItteR(gintRoom)
        gintRoom += 1

        Array.Resize(Room, Room.Length + 1)
        Array.Resize(InRoom2020, InRoom2020.Length + 1)

        Room(gintRoom) = New tblClass(True)

        Dim HANAndALLDAYRoomName As String = ""

        Select Case FLG
            Case 0
                HANAndALLDAYRoomName = "午前休"
            Case 1
                HANAndALLDAYRoomName = "午後休"
            Case 2
                HANAndALLDAYRoomName = "全休"
        End Select

        HANAndALLDAYRoomName = HANAndALLDAYRoomName & StrConv(count.ToString, vbWide, &H411)
        Room(gintRoom) = New tblClass(True)
        Room(gintRoom).intNum = gintRoom
        Room(gintRoom).strName = HANAndALLDAYRoomName
        Room(gintRoom).strName1 = HANAndALLDAYRoomName
        Room(gintRoom).strName2 = HANAndALLDAYRoomName
        Room(gintRoom).intSchool = GintGakkoFLG
        Room(gintRoom).intLEN = 20
        'iOPT変更
        Room(gintRoom).iOPT.iNM = CType(gintKihon.iNM.Clone(), Integer(,))
        InRoom2020(gintRoom) = New TblIN2020(True)
        index = gintRoom

    End Sub

    ''' <summary>
    ''' Finds a lesson by the bare kind name, with no number suffix; only the first match among 1 to
    ''' gintLesson is returned, and index is unchanged on a miss.
    ''' </summary>
    Private Function FindHanAndALLDAYLesson(ByVal FLG As Integer, ByRef index As Integer) As Boolean

        'FLG 0:午前休,1:午後休,2:全休

        Dim HanAndALLDAYLessonName As String = ""

        Select Case FLG
            Case 0
                HanAndALLDAYLessonName = "午前休"
            Case 1
                HanAndALLDAYLessonName = "午後休"
            Case 2
                HanAndALLDAYLessonName = "全休"
        End Select

        For i As Integer = 1 To gintLesson
            If Lesson(i).strName = HanAndALLDAYLessonName Then
                index = i
                Return True
            End If
        Next

        Return False

    End Function

    ''' <summary>
    ''' Appends a lesson for the kind, growing Lesson and InLesson2020 together, and returns its
    ''' number in index. Its option table is a copy of the base table, then adjusted per day and
    ''' period.
    ''' </summary>
    Private Sub AddHanAndALLDAYLesson(ByVal FLG As Integer, ByRef index As Integer)

        'FLG 0:午前休,1:午後休,2:全休

        sItteL(gintLesson)
        gintLesson += 1

        Array.Resize(Lesson, Lesson.Length + 1)
        Array.Resize(InLesson2020, InLesson2020.Length + 1)

        Lesson(gintLesson) = New tblLesson(True)

        Dim AddHanAndALLDAYLessonName As String = ""

        Select Case FLG
            Case 0
                AddHanAndALLDAYLessonName = "午前休"
            Case 1
                AddHanAndALLDAYLessonName = "午後休"
            Case 2
                AddHanAndALLDAYLessonName = "全休"
        End Select

        Lesson(gintLesson) = New tblLesson(True)
        Lesson(gintLesson).intNum = gintLesson
        Lesson(gintLesson).strName = AddHanAndALLDAYLessonName
        Lesson(gintLesson).strName1 = AddHanAndALLDAYLessonName
        Lesson(gintLesson).strName2 = AddHanAndALLDAYLessonName
        Lesson(gintLesson).intSchool = GintGakkoFLG
        Lesson(gintLesson).intSpecialP = 1
        Lesson(gintLesson).intNOCount = 1
        Lesson(gintLesson).intLEN = 1

        'iOPT変更
        Lesson(gintLesson).iOPT.iNM = CType(gintKihon.iNM.Clone(), Integer(,))

        Dim HiruyasumiJyugyoCount As Integer
        If gintHiruyasumi > 0 Then
            HiruyasumiJyugyoCount = gintHiruyasumi
        Else
            HiruyasumiJyugyoCount = 4
        End If

        ' Sets every period of every day to 90 except one: period 1 for kinds 0 and 2, and the
        ' first period after the morning block for kind 1. Example: with gintHiruyasumi 4, the 午後休
        ' lesson keeps period 5 at its base value.
        Select Case FLG
            Case 0, 2
                For i As Integer = 1 To gintDay
                    For j As Integer = 2 To gintHour
                        Lesson(gintLesson).iOPT.iNM(i, j) = 90
                    Next
                Next

            Case 1
                For i As Integer = 1 To gintDay
                    For j As Integer = 1 To gintHour
                        If j = HiruyasumiJyugyoCount + 1 Then
                            'NOp
                        Else
                            Lesson(gintLesson).iOPT.iNM(i, j) = 90
                        End If
                    Next
                Next
        End Select

        InLesson2020(gintLesson) = New TblIN2020(True)
        index = gintLesson

    End Sub
    ''' <summary>
    ''' Rerunning DGVLoad after a paste restores the teacher names in column 0 and rebuilds the
    ''' dropdown lists.
    ''' </summary>
    Private Sub DGVTeachSet_Pasted() Handles DGVTeachSet.Pasted
        DGVLoad()
    End Sub
End Class
