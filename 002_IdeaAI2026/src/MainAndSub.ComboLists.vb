' Keeps the MDI child windows of mdi2020.Instance in step with each other, and fills selection
' lists from the shared 1-based tables Teach, Lesson, Class_Renamed, Room and gstrDay, whose used
' lengths come from gintTeach, gintLesson, gintClass and gintRoom. The window helpers walk every
' open child and match it to a caller form, or to a timetable change, by its Name and label text.
' They then refresh, repaint or enable it through late-bound calls, which Option Strict Off
' allows. The list helpers clear and rebuild a combo, keep its first entry blank where they insert
' one, and pick a selection from the data or from a passed string. The two module flags stop the
' refresh and enable sweeps from re-entering themselves while a sweep is running.
Option Strict Off
Option Explicit On

Partial Module MainAndSub
    ''' <summary>
    ''' Set while sfrmPaintALLnMe is sweeping the children, so a nested call made during the sweep
    ''' returns at once instead of starting a second sweep.
    ''' </summary>
    Private xc As Boolean
    ''' <summary>
    ''' The same re-entry guard, used by sfrmEnableALLnMe.
    ''' </summary>
    Private xd As Boolean
    ''' <summary>
    ''' Refreshes every open child except those whose Name equals Meform's, so other instances of
    ''' the same form class are skipped too. It then raises Meform unless nobring is True.
    ''' </summary>
    Public Sub sfrmPaintALLnMe(ByRef Meform As System.Windows.Forms.Form, Optional ByVal nobring As Boolean = False)

        Dim ii As Object

        If xc = True Then Exit Sub
        On Error GoTo 0
        xc = True
        ' Called once per sweep, before any child is refreshed.
        sJSSETALL(True)
        For Each ii In mdi2020.Instance.MdiChildren
            If ii.Name <> Meform.Name Then
                If ii.IsDisposed = False Then
                    Call FrmTHREAD(ii)
                End If
            End If
        Next
        ' The flag is cleared before Meform is raised, so a refresh set off by BringToFront may
        ' start a new sweep.
        xc = False
        If nobring = False Then
            Meform.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' Sets Enabled to BTorF on every other child, matched by Name as in sfrmPaintALLnMe, and
    ''' leaves Meform itself untouched and in front. BTorF is only read.
    ''' </summary>
    Public Sub sfrmEnableALLnMe(ByRef Meform As System.Windows.Forms.Form, ByRef BTorF As Boolean)
        Dim ii As Object
        If xd Then Exit Sub
        xd = True
        For Each ii In mdi2020.Instance.MdiChildren
            If ii.Name <> Meform.Name Then
                ii.Enabled = BTorF
            End If
        Next
        Meform.BringToFront()
        xd = False
    End Sub


    ''' <summary>
    ''' Repaints the open windows that show the class, room, lesson or teacher of the first entry
    ''' CRLT(0). It does so only when at least one slot in 1..numMAX has both intDnum and intHnum
    ''' above zero.
    ''' </summary>
    Public Sub sfrmPaintCRLT(ByRef jyuCRLT As Define2.TblAllJYUGYO)

        Dim i As Integer
        Dim ii As Object
        Dim j As Integer
        If jyuCRLT.numMAX <= 0 Then Exit Sub
        j = 0
        For i = 1 To jyuCRLT.numMAX
            ' Example: numMAX = 3 with slot 2 holding intDnum 1 and intHnum 4 sets j to 1, and the
            ' repaint goes ahead. If every slot has a zero in either field, nothing is repainted.
            If jyuCRLT.intDnum(i) > 0 And jyuCRLT.intHnum(i) > 0 Then
                j = 1
                Exit For
            End If
        Next
        If j <> 1 Then Exit Sub

        ' Each window kind is matched by Name and by the number Val parses from its header label.
        ' Val returns 0 for text without a leading number, so such a window is repainted only when
        ' the compared CRLT(0) field is also 0.
        For Each ii In mdi2020.Instance.MdiChildren
            If ii.Name = "frmClassS" Then
                If Val(ii.lblClass.Text) = jyuCRLT.CRLT(0).intC Then
                    Call ii.frmClassS_Paint(ii)
                End If
            Else
                If ii.Name = "frmClassJS" Then
                    If Val(ii.lblClass.Text) = jyuCRLT.CRLT(0).intC Then
                        Call ii.frmClassJS_Paint(ii)
                    End If
                Else
                    ' The JA views, for classes here and for teachers below, are repainted without
                    ' any number check.
                    If ii.Name = "frmClassJA" Then
                        Call ii.frmClassJA_Paint(ii)
                    Else
                        If ii.Name = "frmRoomS" Then
                            If Val(ii.lblRoom.Text) = jyuCRLT.CRLT(0).intR Then
                                Call ii.frmRoomS_Paint(ii)
                            End If
                        Else
                            If ii.Name = "frmLessonS" Then
                                If Val(ii.lblLesson.Text) = jyuCRLT.CRLT(0).intL Then
                                    Call ii.frmLessonS_Paint(ii)
                                End If
                            Else
                                If ii.Name = "frmTeachS" Then
                                    If Val(ii.LblTeach.Text) = jyuCRLT.CRLT(0).intT Then
                                        Call ii.frmTeachS_Paint(ii)
                                    End If
                                Else
                                    If ii.Name = "frmTeachJS" Then
                                        If Val(ii.LblTeach.Text) = jyuCRLT.CRLT(0).intT Then
                                            Call ii.frmTeachJS_Paint(ii)
                                        End If
                                    Else
                                        If ii.Name = "frmTeachJA" Then
                                            Call ii.frmTeachJA_Paint(ii)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Next

    End Sub


    ''' <summary>
    ''' Rebuilds comb1 as a blank item followed by the distinct trimmed strZoku2 values of the
    ''' teachers, in first-appearance order. It then selects the last value added and sets the hint
    ''' text.
    ''' </summary>
    Public Sub sComb1Set(ByRef comb1 As System.Windows.Forms.ComboBox, ByVal strA As String)
        Dim wTF As Boolean
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim bbb As System.Windows.Forms.Control
        Dim aaa As Form

        aaa = comb1.FindForm
        wTF = comb1.Enabled
        ' The combo is disabled while its items change, and it is re-enabled only if it started
        ' enabled.
        If wTF = True Then comb1.Enabled = False

        '科コメントコンボ設定
        comb1.Items.Clear()
        comb1.Items.Insert(0, "")
        j = 0
        ' With no teachers, the list holds only the blank item and the combo's enabled state is restored.
        If gintTeach <= 0 Then comb1.Enabled = wTF : Exit Sub
        For k = 1 To gintTeach
            ' Teacher 1's value always becomes item 1, even when blank, so j is at least 1 from
            ' here on and later copies of that value are skipped.
            If k = 1 Then
                comb1.Items.Insert(1, Trim(Teach(k).strZoku2))
                j = 1
            ElseIf Trim(Teach(k).strZoku2) <> "" Then
                ' A linear search over items 1..j. When no match is found, the loop ends with i =
                ' j + 1, which the test below uses to append. Example: values A, blank, B, A give
                ' items blank, A, B and j = 2.
                For i = 1 To j
                    If Trim(Teach(k).strZoku2) = comb1.Items.Item(i).ToString Then
                        Exit For
                    End If
                Next
                If i > j Then
                    j = j + 1
                    comb1.Items.Insert(j, Trim(Teach(k).strZoku2))
                End If
            End If
        Next
        ' Only the form's top-level controls are scanned, so a control named ToolTip1 inside a
        ' container is not reached.
        For Each bbb In aaa.Controls
            If bbb.Name = "ToolTip1" Then
                ' j = 1 means only teacher 1's value was collected, so the "none registered" text
                ' is shown.
                If j = 1 Then
                    bbb.Text = "科コメントの登録がありませんでした"
                Else
                    bbb.Text = "登録されている科コメントにチェックをつけます"
                End If
            End If
        Next
        ' Selects the last distinct value appended, not the blank item.
        comb1.SelectedIndex = j
        If wTF = True Then comb1.Enabled = wTF

    End Sub

    ''' <summary>
    ''' Follows the same steps as sComb1Set over Lesson(1..gintLesson).strZoku2, with the same hint
    ''' texts.
    ''' </summary>
    Public Sub sComb1LSNSet(ByRef comb1 As System.Windows.Forms.ComboBox, ByVal strA As String)
        Dim wTF As Boolean
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim bbb As System.Windows.Forms.Control
        Dim aaa As Form

        aaa = comb1.FindForm
        wTF = comb1.Enabled
        If wTF = True Then comb1.Enabled = False

        '各種科目コンボ設定
        comb1.Items.Clear()
        comb1.Items.Insert(0, "")
        j = 0
        If gintLesson <= 0 Then comb1.Enabled = wTF : Exit Sub
        For k = 1 To gintLesson
            If k = 1 Then
                comb1.Items.Insert(1, Trim(Lesson(k).strZoku2))
                j = 1
            ElseIf Trim(Lesson(k).strZoku2) <> "" Then
                For i = 1 To j
                    If Trim(Lesson(k).strZoku2) = comb1.Items.Item(i).ToString Then
                        Exit For
                    End If
                Next
                If i > j Then
                    j = j + 1
                    comb1.Items.Insert(j, Trim(Lesson(k).strZoku2))
                End If
            End If
        Next
        For Each bbb In aaa.Controls
            If bbb.Name = "ToolTip1" Then
                If j = 1 Then
                    bbb.Text = "科コメントの登録がありませんでした"
                Else
                    bbb.Text = "登録されている科コメントにチェックをつけます"
                End If
            End If
        Next
        comb1.SelectedIndex = j
        If wTF = True Then comb1.Enabled = wTF

    End Sub

    ''' <summary>
    ''' Fills comb2 with the names of teachers (type 0), classes (1) or rooms (2); any other type
    ''' leaves it empty. The list is 0-based while the tables are 1-based, so indexofitem 0 selects
    ''' record 1.
    ''' </summary>
    Public Sub SCombSetTCR(ByRef comb2 As System.Windows.Forms.ComboBox, ByVal type As Integer, ByVal indexofitem As Integer)
        Dim i As Integer

        '教員・クラス・教室コンボボックス設定

        comb2.Items.Clear()

        Select Case type
            Case 0
                For i = 1 To gintTeach
                    comb2.Items.Add(Teach(i).strName)
                Next
            Case 1
                For i = 1 To gintClass
                    comb2.Items.Add(Class_Renamed(i).strName)
                Next
            Case 2
                For i = 1 To gintRoom
                    comb2.Items.Add(Room(i).strName)
                Next
        End Select
        ' An index at or beyond the item count leaves the cleared combo without a selection.
        If comb2.Items.Count <= indexofitem Then Exit Sub
        comb2.SelectedIndex = indexofitem

    End Sub

    ''' <summary>
    ''' Lists the non-empty entries of gstrDay in array order and selects strA when it exactly
    ''' matches one of them. Otherwise no item is selected after the clear.
    ''' </summary>
    Public Sub SCombSetDays(ByRef comb2 As System.Windows.Forms.ComboBox, ByVal strA As String)
        comb2.Items.Clear()
        Dim day As String
        For Each day In gstrDay
            If Not day Is Nothing Then
                If day <> "" Then
                    comb2.Items.Add(day)
                End If
            End If
        Next
        If strA IsNot Nothing Then
            If comb2.Items.Contains(strA) Then
                comb2.SelectedItem = strA
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills a fixed grade list of a blank item plus 19 entries and selects strA, falling back to
    ''' item 1 when strA is not among them.
    ''' </summary>
    Public Sub sComb2Set(ByRef comb2 As System.Windows.Forms.ComboBox, ByVal strA As String)
        Dim wTF As Boolean
        Dim i As Integer

        '学年コンボ設定

        wTF = comb2.Enabled
        If wTF = True Then comb2.Enabled = False

        comb2.Items.Clear()
        comb2.Items.Insert(0, "")

        ' i starts at 1, so an unmatched strA selects the first grade rather than the blank.
        i = 1

        comb2.Items.Insert(1, "１年")
        If strA = "１年" Then i = 1
        comb2.Items.Insert(2, "２年")
        If strA = "２年" Then i = 2
        comb2.Items.Insert(3, "３年")
        If strA = "３年" Then i = 3
        comb2.Items.Insert(4, "４年")
        If strA = "４年" Then i = 4
        comb2.Items.Insert(5, "５年")
        If strA = "５年" Then i = 5
        comb2.Items.Insert(6, "６年")
        If strA = "６年" Then i = 6

        comb2.Items.Insert(7, "中１年")
        If strA = "中１年" Then i = 7
        comb2.Items.Insert(8, "中２年")
        If strA = "中２年" Then i = 8
        comb2.Items.Insert(9, "中３年")
        If strA = "中３年" Then i = 9

        comb2.Items.Insert(10, "高１年")
        If strA = "高１年" Then i = 10
        comb2.Items.Insert(11, "高２年")
        If strA = "高２年" Then i = 11
        comb2.Items.Insert(12, "高３年")
        If strA = "高３年" Then i = 12
        comb2.Items.Insert(13, "高４年")
        If strA = "高４年" Then i = 13

        comb2.Items.Insert(14, "短１年")
        If strA = "短１年" Then i = 14
        comb2.Items.Insert(15, "短２年")
        If strA = "短２年" Then i = 15

        comb2.Items.Insert(16, "ほか")
        If strA = "ほか" Then i = 16


        ' "ほか" sits at index 16 and the later grades 7 to 9 follow it at 17 to 19, so index order
        ' is not grade order.
        comb2.Items.Insert(17, "７年")
        If strA = "７年" Then i = 17
        comb2.Items.Insert(18, "８年")
        If strA = "８年" Then i = 18
        comb2.Items.Insert(19, "９年")
        If strA = "９年" Then i = 19

        ' Nothing becomes the blank string, so IndexOf finds item 0 and the blank is selected.
        If strA = Nothing Then strA = ""
        Try
            ' Matching is exact: half-width "1年" is not found, so i stays 1 and "１年" is selected.
            If comb2.Items.Count > 0 AndAlso comb2.Items.IndexOf(strA) >= 0 Then
                comb2.SelectedIndex = comb2.Items.IndexOf(strA)
            Else
                comb2.SelectedIndex = i
            End If
        Catch ex As Exception
            ' If setting the index throws, a second try with i is made and a second failure is
            ' ignored, which leaves the current selection.
            Try
                comb2.SelectedIndex = i
            Catch ex2 As Exception
            End Try

        End Try

        If wTF = True Then comb2.Enabled = wTF

    End Sub
    ''' <summary>
    ''' Overload for a grid column. It puts the same 20 items at the same indexes into the column's
    ''' item list, which the column's cells offer as choices. No selection is made here.
    ''' </summary>
    Public Sub sComb2Set(ByRef comb2 As System.Windows.Forms.DataGridViewComboBoxColumn, ByVal strA As String)
        Dim i As Integer

        '学年コンボ設定 DataGridView用

        comb2.Items.Clear()
        comb2.Items.Insert(0, "")
        i = 16
        comb2.Items.Insert(1, "１年")
        If strA = "１年" Then i = 1
        comb2.Items.Insert(2, "２年")
        If strA = "２年" Then i = 2
        comb2.Items.Insert(3, "３年")
        If strA = "３年" Then i = 3
        comb2.Items.Insert(4, "４年")
        If strA = "４年" Then i = 4
        comb2.Items.Insert(5, "５年")
        If strA = "５年" Then i = 5
        comb2.Items.Insert(6, "６年")
        If strA = "６年" Then i = 6

        comb2.Items.Insert(7, "中１年")
        If strA = "中１年" Then i = 7
        comb2.Items.Insert(8, "中２年")
        If strA = "中２年" Then i = 8
        comb2.Items.Insert(9, "中３年")
        If strA = "中３年" Then i = 9

        comb2.Items.Insert(10, "高１年")
        If strA = "高１年" Then i = 10
        comb2.Items.Insert(11, "高２年")
        If strA = "高２年" Then i = 11
        comb2.Items.Insert(12, "高３年")
        If strA = "高３年" Then i = 12
        comb2.Items.Insert(13, "高４年")
        If strA = "高４年" Then i = 13

        comb2.Items.Insert(14, "短１年")
        If strA = "短１年" Then i = 14
        comb2.Items.Insert(15, "短２年")
        If strA = "短２年" Then i = 15

        comb2.Items.Insert(16, "ほか")
        If strA = "ほか" Then i = 16


        comb2.Items.Insert(17, "７年")
        If strA = "７年" Then i = 17
        comb2.Items.Insert(18, "８年")
        If strA = "８年" Then i = 18
        comb2.Items.Insert(19, "９年")
        If strA = "９年" Then i = 19

        If (strA <> "") And (i = 0) Then i = 16


    End Sub

    ''' <summary>
    ''' Follows the same steps as sComb1Set over Teach(...).strZoku4, with hint texts for that
    ''' field.
    ''' </summary>
    Public Sub sComb3Set(ByRef comb3 As System.Windows.Forms.ComboBox, ByVal strA As String)
        Dim wTF As Boolean
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim bbb As System.Windows.Forms.Control
        Dim aaa As Form

        aaa = comb3.FindForm
        wTF = comb3.Enabled
        If wTF = True Then comb3.Enabled = False

        '校務コンボ設定
        comb3.Items.Clear()
        comb3.Items.Insert(0, "")
        j = 0
        If gintTeach <= 0 Then comb3.Enabled = wTF : Exit Sub
        For k = 1 To gintTeach
            If k = 1 Then
                comb3.Items.Insert(1, Trim(Teach(k).strZoku4))
                j = 1
            ElseIf Trim(Teach(k).strZoku4) <> "" Then
                For i = 1 To j
                    ' Item(i) is an Object here; with Option Strict Off, its comparison with the
                    ' string is resolved at run time.
                    If Trim(Teach(k).strZoku4) = comb3.Items.Item(i) Then
                        Exit For
                    End If
                Next
                If i > j Then
                    j = j + 1
                    comb3.Items.Insert(j, Trim(Teach(k).strZoku4))
                End If
            End If
        Next
        For Each bbb In aaa.Controls
            If bbb.Name = "ToolTip1" Then
                If j = 1 Then
                    bbb.Text = "校務の登録がありませんでした"
                Else
                    bbb.Text = "登録されている校務にチェックをつけます"
                End If
            End If
        Next
        comb3.SelectedIndex = j
        If wTF = True Then comb3.Enabled = wTF

    End Sub

    ''' <summary>
    ''' Pads strAA with full-width spaces, cuts it to iNN characters and converts narrow characters
    ''' to wide using the Japanese locale (&amp;H411). Example: ("AB", 4) gives "AB" plus two
    ''' spaces, then "ＡＢ" plus two full-width spaces.
    ''' </summary>
    Public Function fSTRNW(ByVal strAA As String, ByVal iNN As Integer) As String
        Dim p_strA As String

        '指定された文字数（iNN）に揃えて全角に変換

        p_strA = strAA & "　　　　　　　　　　　　　　　　　　　　　"
        ' The padding run is finite, so an iNN larger than the input length plus that run yields a
        ' shorter string. A negative iNN makes Left throw.
        p_strA = Left(p_strA, iNN)
        fSTRNW = StrConv(p_strA, VbStrConv.Wide, &H411)

    End Function

    ''' <summary>
    ''' Rebuilds strZoku3 of class CC as the trimmed names of every teacher whose intRoom equals CC,
    ''' in teacher order and joined by "、". It ends empty when no teacher matches. Example: teachers
    ''' 2 and 5 matching give name2、name5.
    ''' </summary>
    Public Sub sTanninSet(ByRef CC As Integer)
        Dim i As Integer

        '担任制指定のクラスプロパティ指定(全クラス一括）

        Class_Renamed(CC).strZoku3 = ""
        For i = 1 To gintTeach
            If Teach(i).intRoom = CC Then
                ' The first match is stored bare and later ones are appended after the separator,
                ' so no leading "、" appears.
                If Trim(Class_Renamed(CC).strZoku3) = "" Then
                    Class_Renamed(CC).strZoku3 = Trim(Teach(i).strName)
                Else
                    Class_Renamed(CC).strZoku3 = Trim(Class_Renamed(CC).strZoku3) & "、" & Trim(Teach(i).strName)
                End If
            End If
        Next i
    End Sub

End Module
