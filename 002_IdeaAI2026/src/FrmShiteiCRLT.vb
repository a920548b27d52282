' Runs a four-step picker that lets the user tick classes, rooms, lessons and then teachers, and
' returns the ticked items as TenaTBL entries in SourceAR. The caller may preload SourceAR; Load
' sorts it into one working array per step, and redraw rebuilds one checkbox per item for the
' current step from that array. Before leaving a step or applying, getcurrent copies the ticks
' back into that step's array. Apply merges all four arrays into SourceAR. Option Compare Text
' makes the InStr matches in the combo handlers use text (case-insensitive) comparison.
Option Compare Text

Public Class FrmShiteiCRLT


    ''' <summary>
    ''' Used both ways: entries set by the caller before Load pre-tick boxes, and Apply replaces it
    ''' with the merged selection, whose first element is a default TenaTBL placeholder ahead of the
    ''' real picks.
    ''' </summary>
    Friend SourceAR As TenaTBL()

    ''' <summary>
    ''' Working selection for each step (class, room, lesson, teacher), kept across steps so moving
    ''' back and forth keeps earlier ticks.
    ''' </summary>
    Dim wkClassTena() As TenaTBL
    Dim wkRoomTena() As TenaTBL
    Dim wkLessonTena() As TenaTBL
    Dim wkTeachTena() As TenaTBL


    ''' <summary>
    ''' Checkbox for item i sits at index i, matching the 1-based name tables; slot 0 exists but is
    ''' hidden, so the array length is the item count plus one.
    ''' </summary>
    Dim CheckBoxAR() As CheckBox

    ''' <summary>
    ''' Layout and paging values are handed to DialogDesign and the Arrange methods on each redraw;
    ''' the page-flip handler then reads PageNow, PagePer and PageMax from them.
    ''' </summary>
    Dim WidthMax As Integer

    ''' <summary>
    ''' Stays False until Load ends, so the combo handlers ignore the SelectedIndexChanged events
    ''' raised while Load fills and selects the combo items.
    ''' </summary>
    Dim sFin As Boolean = False

    Dim PageNow As Integer
    Dim PageLow As Integer
    Dim PageMax As Integer
    Dim PagePer As Integer


    ''' <summary>
    ''' When this is Nothing, Apply closes even if nothing is ticked; otherwise an empty selection
    ''' is refused with a message.
    ''' </summary>
    Friend CurrentParent As Form = Nothing

    Friend Canceled As Boolean
    ''' <summary>
    ''' Current step: 1 class, 2 room, 3 lesson, 4 teacher; redraw clamps it into 1..4.
    ''' </summary>
    Friend shiteiState As Integer = 1

    ''' <summary>
    ''' Rebuilds the current step's working array from the ticked checkboxes, so unticked items are
    ''' dropped and it always mirrors the screen. Each entry gets crltVkind = step and crltNumV =
    ''' checkbox index; for example, ticks at 2 and 5 in step 3 give two entries (3,2) and (3,5).
    ''' </summary>
    Private Sub getcurrent()
        Dim i As Integer

        ' With length 1 or less there is no real item (only slot 0), so the previous array is left
        ' untouched.
        If CheckBoxAR IsNot Nothing AndAlso CheckBoxAR.Length > 1 Then

            Select Case shiteiState
                Case 1
                    ReDim wkClassTena(-1)
                Case 2
                    ReDim wkRoomTena(-1)
                Case 3
                    ReDim wkLessonTena(-1)
                Case 4
                    ReDim wkTeachTena(-1)
            End Select

            Dim Tena As TenaTBL

            ' Slot 0 is skipped because it is the hidden placeholder.
            For i = 1 To CheckBoxAR.Length - 1
                If CheckBoxAR(i).CheckState = CheckState.Checked Then
                    Tena.crltVkind = shiteiState
                    Tena.crltNumV = i
                    Select Case shiteiState
                        Case 1
                            ReDim Preserve wkClassTena(wkClassTena.Length)
                            wkClassTena(wkClassTena.Length - 1) = Tena

                        Case 2
                            ReDim Preserve wkRoomTena(wkRoomTena.Length)
                            wkRoomTena(wkRoomTena.Length - 1) = Tena

                        Case 3
                            ReDim Preserve wkLessonTena(wkLessonTena.Length)
                            wkLessonTena(wkLessonTena.Length - 1) = Tena

                        Case 4
                            ReDim Preserve wkTeachTena(wkTeachTena.Length)
                            wkTeachTena(wkTeachTena.Length - 1) = Tena

                    End Select

                End If
            Next i

        End If

    End Sub


    Private Sub ButtonNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonNext.Click
        ' Saving before changing steps is required: redraw disposes the current checkboxes, so
        ' unsaved ticks would be lost.
        getcurrent()
        Select Case shiteiState
            Case 1
                shiteiState = 2
            Case 2
                shiteiState = 3
            ' Step 4 is the last, so Next stays on it.
            Case 3, 4
                shiteiState = 4
        End Select

        redraw()

    End Sub

    Private Sub ButtonBefore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonBefore.Click
        getcurrent()
        Select Case shiteiState
            ' Step 1 is the first, so Before stays on it.
            Case 1, 2
                shiteiState = 1
            Case 3
                shiteiState = 2
            Case 4
                shiteiState = 3
        End Select

        redraw()
    End Sub

    Private Sub ButtonApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonApply.Click

        ' Captures the visible step's ticks; the other steps were saved when their pages were
        ' left.
        getcurrent()

        ' Starts with one default entry, so the length is 1 when nothing is picked; the check
        ' below therefore tests for more than 1.
        Dim wkSource() As TenaTBL = {New TenaTBL}


        If wkClassTena IsNot Nothing AndAlso wkClassTena.Length > 0 Then
            For Each Tena As TenaTBL In wkClassTena
                ReDim Preserve wkSource(wkSource.Length)
                wkSource(wkSource.Length - 1) = Tena
            Next Tena
        End If
        If wkRoomTena IsNot Nothing AndAlso wkRoomTena.Length > 0 Then
            For Each Tena As TenaTBL In wkRoomTena
                ReDim Preserve wkSource(wkSource.Length)
                wkSource(wkSource.Length - 1) = Tena
            Next Tena
        End If

        If wkLessonTena IsNot Nothing AndAlso wkLessonTena.Length > 0 Then
            For Each Tena As TenaTBL In wkLessonTena
                ReDim Preserve wkSource(wkSource.Length)
                wkSource(wkSource.Length - 1) = Tena
            Next Tena
        End If

        If wkTeachTena IsNot Nothing AndAlso wkTeachTena.Length > 0 Then
            For Each Tena As TenaTBL In wkTeachTena
                ReDim Preserve wkSource(wkSource.Length)
                wkSource(wkSource.Length - 1) = Tena
            Next Tena
        End If

        ' Example: two classes and one teacher ticked give a length of 4, so SourceAR gets a copy
        ' and the form closes.
        If wkSource.Length > 1 OrElse CurrentParent Is Nothing Then
            SourceAR = CType(wkSource.Clone(), TenaTBL())
            Me.Close()
        Else
            ' Message: nothing is selected; choose at least one item to display.
            MessageBox.Show(mdi2020.Instance, "何も選択されていません。表示する対象を１つ以上選んでください。", "表示する対象を選択してください")
        End If

    End Sub

    ''' <summary>
    ''' Clears every enabled checkbox on all pages of the current step, not just the visible page.
    ''' </summary>
    Private Sub _comSenPrn2_3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _comSenPrn2_3.Click

        For Each CB As CheckBox In CheckBoxAR
            If CB.Enabled Then CB.CheckState = CheckState.Unchecked
        Next CB


    End Sub

    ''' <summary>
    ''' Page flip: hides the boxes of the current page, advances PageNow, wrapping from the last
    ''' page back to 1, then shows the new page. Example with 45 items and PagePer 20 (PageMax 3):
    ''' page 3 covers 41..60 but stops after 45; PageNow becomes 4, wraps to 1, and boxes 1..20 are
    ''' shown.
    ''' </summary>
    Private Sub _comSenPrn2_4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _comSenPrn2_4.Click
        Dim i As Integer

        For i = (PageNow - 1) * PagePer + 1 To PageNow * PagePer
            ' The item count of the active step bounds the page, so the last page may hold fewer
            ' than PagePer boxes.
            If shiteiState = 1 AndAlso i > gintClass Then
                Exit For
            End If
            If shiteiState = 2 AndAlso i > gintRoom Then
                Exit For
            End If
            If shiteiState = 3 AndAlso i > gintLesson Then
                Exit For
            End If
            If shiteiState = 4 AndAlso i > gintTeach Then
                Exit For
            End If
            CheckBoxAR(i).Visible = False
        Next i

        PageNow = PageNow + 1
        If PageMax < PageNow Then PageNow = 1

        ' Exit Sub here ends the handler since page state is already updated.
        For i = (PageNow - 1) * PagePer + 1 To PageNow * PagePer
            If shiteiState = 1 AndAlso i > gintClass Then
                Exit Sub
            End If
            If shiteiState = 2 AndAlso i > gintRoom Then
                Exit Sub
            End If
            If shiteiState = 3 AndAlso i > gintLesson Then
                Exit Sub
            End If
            If shiteiState = 4 AndAlso i > gintTeach Then
                Exit Sub
            End If
            CheckBoxAR(i).Visible = True
        Next i

    End Sub

    ''' <summary>
    ''' Only raises the flag; the caller reads Canceled after the form closes.
    ''' </summary>
    Private Sub _comSenPrn2_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _comSenPrn2_1.Click
        Canceled = True
    End Sub

    Private Sub FrmShiteiCRLT_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer

        ' Combo2 is disabled while filling, and its handler requires Enabled, so inserting and
        ' selecting the header item triggers no auto-select.
        Combo2.Enabled = False
        sComb2Set(Combo2, "")

        ' Index 1 becomes a "grade" header, and the handler acts only on indexes above 1, so this
        ' item and index 0 never trigger selection.
        Combo2.Items.Insert(1, "学年指定")
        Combo2.SelectedIndex = 1

        Combo2.Enabled = True

        sComb1Set(Combo1, "")
        Combo1.Enabled = False
        sComb1Set(Combo1, "")

        ' Index 1 becomes a "department (comment)" header; Combo1 is hidden until the teacher
        ' step.
        Combo1.Items.Insert(1, "科(ｺﾒﾝﾄ)指定")
        Combo1.SelectedIndex = 1
        Combo1.Enabled = True
        Combo1.Visible = False

        ' Reset so a reused form instance does not report a previous cancel.
        Canceled = False

        If SourceAR IsNot Nothing Then

            ReDim wkClassTena(-1)
            ReDim wkRoomTena(-1)
            ReDim wkLessonTena(-1)
            ReDim wkTeachTena(-1)

            ' Sorts preloaded entries by crltVkind into the step arrays. Entries whose crltNumV is
            ' above the current item count, duplicate entries, and any crltVkind outside 1..4
            ' (such as a placeholder with 0) are skipped. This keeps the later
            ' CheckBoxAR(crltNumV) lookups within range.
            For i = 0 To SourceAR.Length - 1
                Select Case SourceAR(i).crltVkind
                    Case 1
                        If SourceAR(i).crltNumV <= gintClass AndAlso Array.IndexOf(wkClassTena, SourceAR(i)) = -1 Then
                            ReDim Preserve wkClassTena(wkClassTena.Length)
                            wkClassTena(wkClassTena.Length - 1) = SourceAR(i)
                        End If

                    Case 2
                        If SourceAR(i).crltNumV <= gintRoom AndAlso Array.IndexOf(wkRoomTena, SourceAR(i)) = -1 Then
                            ReDim Preserve wkRoomTena(wkRoomTena.Length)
                            wkRoomTena(wkRoomTena.Length - 1) = SourceAR(i)
                        End If

                    Case 3
                        If SourceAR(i).crltNumV <= gintLesson AndAlso Array.IndexOf(wkLessonTena, SourceAR(i)) = -1 Then
                            ReDim Preserve wkLessonTena(wkLessonTena.Length)
                            wkLessonTena(wkLessonTena.Length - 1) = SourceAR(i)
                        End If

                    Case 4
                        If SourceAR(i).crltNumV <= gintTeach AndAlso Array.IndexOf(wkTeachTena, SourceAR(i)) = -1 Then
                            ReDim Preserve wkTeachTena(wkTeachTena.Length)
                            wkTeachTena(wkTeachTena.Length - 1) = SourceAR(i)
                        End If
                End Select

            Next i
        Else
            ' No preload: start with empty, non-null arrays so later Length checks and ReDim
            ' Preserve work.
            ReDim SourceAR(-1)
            ReDim wkClassTena(-1)
            ReDim wkRoomTena(-1)
            ReDim wkLessonTena(-1)
            ReDim wkTeachTena(-1)

        End If


        ' Recentres on the parent only when the form's top-left corner lies outside the main
        ' window's desktop area.
        If Not My.Forms.mdi2020.DesktopBounds.Contains(Me.Location) Then CenterToParent()

        redraw()

        ' From here on, combo selections act on the checkboxes that redraw just built.
        sFin = True
    End Sub

    Private Sub redraw()
        Dim i As Integer

        ' Next is disabled on step 4 and Before on step 1; out-of-range steps are clamped first.
        ButtonNext.Enabled = True
        If shiteiState > 1 Then
            ButtonBefore.Enabled = True
            If shiteiState = 4 Then
                ButtonNext.Enabled = False
            ElseIf shiteiState > 4 Then
                shiteiState = 4
                ButtonNext.Enabled = False
            End If
        Else
            shiteiState = 1
            ButtonBefore.Enabled = False
        End If

        ' Old checkboxes are removed from the panel and disposed before new ones are built, so
        ' each redraw starts with a fresh set.
        If CheckBoxAR IsNot Nothing AndAlso CheckBoxAR.Length > 0 Then
            For Each Cb As CheckBox In CheckBoxAR
                If Cb IsNot Nothing Then
                    If PanelCheckboxAR.Controls.Contains(Cb) Then
                        PanelCheckboxAR.Controls.Remove(Cb)
                    End If
                    Cb.Dispose()
                End If
            Next Cb
        End If

        Select Case shiteiState
            Case 1
                LabelDescription.Text = "クラスの選択"
                Combo1.Visible = False

                ' ReDim only creates empty slots; ConvertAll then fills every slot, including 0,
                ' with a new CheckBox.
                ReDim CheckBoxAR(gintClass)


                CheckBoxAR = Array.ConvertAll(Of CheckBox, CheckBox)(CheckBoxAR, Function(chk As CheckBox) New CheckBox())
                If CheckBoxAR IsNot Nothing AndAlso CheckBoxAR.Length > 0 Then
                    If wkClassTena IsNot Nothing AndAlso wkClassTena.Length > 0 Then
                        ' Restores the saved ticks for this step; CheckExists decides which
                        ' entries are applied.
                        For Each tena As TenaTBL In wkClassTena
                            If tena.CheckExists() Then
                                CheckBoxAR(tena.crltNumV).Checked = True
                            End If
                        Next tena
                    End If
                    If CheckBoxAR.Length > 1 Then
                        CheckBoxAR(0).Visible = False
                        For i = 1 To gintClass
                            CheckBoxAR(i).Text = Class_Renamed(i).strName
                        Next i
                    End If

                    ' Builds the paged layout for this step's boxes. The paging fields are passed
                    ' in, and the arrangement step is handed over as a Task wrapping
                    ' ArrangeClassCheckBoxes.
                    DialogDesign(Me, 554, 500, 500, 50, CheckBoxAR, _comSenPrn2_4, 10, gintClass, New Task(AddressOf ArrangeClassCheckBoxes), PageLow, 20, PagePer, PageMax, WidthMax, PageNow, True)

                    ' The boxes are added to the panel only after layout; the next redraw removes
                    ' them again.
                    PanelCheckboxAR.Controls.AddRange(CheckBoxAR)

                End If

            ' Same sequence as step 1, using the room count and names.
            Case 2

                LabelDescription.Text = "教室の選択"
                Combo1.Visible = False

                ReDim CheckBoxAR(gintRoom)

                CheckBoxAR = Array.ConvertAll(Of CheckBox, CheckBox)(CheckBoxAR, Function(chk As CheckBox) New CheckBox())

                If CheckBoxAR IsNot Nothing AndAlso CheckBoxAR.Length > 0 Then
                    If wkRoomTena IsNot Nothing AndAlso wkRoomTena.Length > 0 Then
                        For Each tena As TenaTBL In wkRoomTena
                            If tena.CheckExists() Then
                                CheckBoxAR(tena.crltNumV).Checked = True
                            End If
                        Next tena
                    End If
                    If CheckBoxAR.Length > 1 Then
                        CheckBoxAR(0).Visible = False
                        For i = 1 To gintRoom
                            CheckBoxAR(i).Text = Room(i).strName
                        Next i
                    End If

                    DialogDesign(Me, 554, 500, 500, 50, CheckBoxAR, _comSenPrn2_4, 10, gintRoom, New Task(AddressOf ArrangeRoomCheckBoxes), PageLow, 20, PagePer, PageMax, WidthMax, PageNow, True)

                    PanelCheckboxAR.Controls.AddRange(CheckBoxAR)

                End If

            ' Same sequence as step 1, using the lesson count and names.
            Case 3
                LabelDescription.Text = "科目の選択"
                Combo1.Visible = False

                ReDim CheckBoxAR(gintLesson)

                CheckBoxAR = Array.ConvertAll(Of CheckBox, CheckBox)(CheckBoxAR, Function(chk As CheckBox) New CheckBox())

                If CheckBoxAR IsNot Nothing AndAlso CheckBoxAR.Length > 0 Then
                    If wkLessonTena IsNot Nothing AndAlso wkLessonTena.Length > 0 Then
                        For Each tena As TenaTBL In wkLessonTena
                            If tena.CheckExists() Then
                                CheckBoxAR(tena.crltNumV).Checked = True
                            End If
                        Next tena
                    End If
                    If CheckBoxAR.Length > 1 Then
                        CheckBoxAR(0).Visible = False
                        For i = 1 To gintLesson
                            CheckBoxAR(i).Text = Lesson(i).strName
                        Next i
                    End If

                    DialogDesign(Me, 554, 500, 500, 50, CheckBoxAR, _comSenPrn2_4, 10, gintLesson, New Task(AddressOf ArrangeLessonCheckBoxes), PageLow, 20, PagePer, PageMax, WidthMax, PageNow, True)

                    PanelCheckboxAR.Controls.AddRange(CheckBoxAR)

                End If

            ' Same sequence as step 1, using the teacher count and names; this is the only step
            ' that shows Combo1.
            Case 4
                LabelDescription.Text = "先生の選択"
                Combo1.Visible = True

                ReDim CheckBoxAR(gintTeach)

                CheckBoxAR = Array.ConvertAll(Of CheckBox, CheckBox)(CheckBoxAR, Function(chk As CheckBox) New CheckBox())
                If CheckBoxAR IsNot Nothing AndAlso CheckBoxAR.Length > 0 Then
                    If wkTeachTena IsNot Nothing AndAlso wkTeachTena.Length > 0 Then
                        For Each tena As TenaTBL In wkTeachTena
                            If tena.CheckExists() Then
                                CheckBoxAR(tena.crltNumV).Checked = True
                            End If
                        Next tena
                    End If
                    If CheckBoxAR.Length > 1 Then
                        CheckBoxAR(0).Visible = False
                        For i = 1 To gintTeach
                            CheckBoxAR(i).Text = Teach(i).strName
                        Next i
                    End If

                    DialogDesign(Me, 554, 500, 500, 50, CheckBoxAR, _comSenPrn2_4, 10, gintTeach, New Task(AddressOf ArrangeTeachCheckBoxes), PageLow, 20, PagePer, PageMax, WidthMax, PageNow, True)

                    PanelCheckboxAR.Controls.AddRange(CheckBoxAR)

                End If


        End Select

    End Sub

    ''' <summary>
    ''' Empty handler passed to the Arrange helpers; ticking a box does nothing until getcurrent
    ''' reads the states.
    ''' </summary>
    Private Sub CheckBoxAR_CheckStateChanged(ByVal sender As Object, ByVal eventargs As EventArgs)
    End Sub

    ''' <summary>
    ''' Ticks every item of the current step whose strZoku1 contains the chosen grade text, after an
    ''' OK/Cancel prompt. It only adds ticks and never clears existing ones.
    ''' </summary>
    Private Sub Combo2_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Combo2.SelectedIndexChanged
        If Not sFin Then Exit Sub
        Dim i As Integer
        Dim buf As String = ""
        Dim cnt As Integer

        Select Case shiteiState
            Case 1
                buf = "クラス"
                cnt = gintClass
            Case 2
                buf = "教室"
                cnt = gintRoom
            Case 3
                buf = "科目"
                cnt = gintLesson
            Case 4
                buf = "先生"
                cnt = gintTeach
        End Select


        ' Index 0 and the "grade" header at 1 are ignored, as is any change while the combo is
        ' disabled.
        If Combo2.SelectedIndex > 1 And Combo2.Enabled Then
            ' Prompt: "add the <kind> of <grade>".
            Select Case MessageBox.Show(mdi2020.Instance, CMBGetItemString(Combo2, Combo2.SelectedIndex) & "の" & buf & "を追加します", "学年指定", MessageBoxButtons.OKCancel)
                Case DialogResult.OK
                    For i = 1 To cnt
                        Select Case shiteiState
                            Case 1
                                ' InStr returns a 1-based position, so any match gives a value
                                ' above 0; the text is trimmed before matching.
                                If InStr(1, Class_Renamed(i).strZoku1, Trim(CMBGetItemString(Combo2, Combo2.SelectedIndex))) > 0 Then
                                    CheckBoxAR(i).CheckState = CheckState.Checked
                                End If
                            Case 2
                                If InStr(1, Room(i).strZoku1, Trim(CMBGetItemString(Combo2, Combo2.SelectedIndex))) > 0 Then
                                    CheckBoxAR(i).CheckState = CheckState.Checked
                                End If
                            Case 3
                                If InStr(1, Lesson(i).strZoku1, Trim(CMBGetItemString(Combo2, Combo2.SelectedIndex))) > 0 Then
                                    CheckBoxAR(i).CheckState = CheckState.Checked
                                End If
                            Case 4
                                If InStr(1, Teach(i).strZoku1, Trim(CMBGetItemString(Combo2, Combo2.SelectedIndex))) > 0 Then
                                    CheckBoxAR(i).CheckState = CheckState.Checked
                                End If
                        End Select
                    Next i
                Case DialogResult.Cancel
            End Select
        End If

    End Sub


    ''' <summary>
    ''' Teacher-only bulk select: ticks every teacher whose strZoku2 contains the chosen department
    ''' text. The loop runs up to gintTeach and indexes CheckBoxAR directly, so it relies on Combo1
    ''' being visible only on step 4.
    ''' </summary>
    Private Sub Combo1_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Combo1.SelectedIndexChanged
        If Not sFin Then Exit Sub

        If Not Combo1.Enabled Then Exit Sub

        Dim i As Integer
        Dim UMflg As Integer = 2

        ' Index 0 and the header at 1 are ignored, matching Combo2.
        If Combo1.SelectedIndex > 1 Then
            Select Case MessageBox.Show(mdi2020.Instance, CMBGetItemString(Combo1, Combo1.SelectedIndex) & "の先生を追加します", "科(ｺﾒﾝﾄ)指定", MessageBoxButtons.OKCancel)
                Case DialogResult.OK
                    UMflg = 0
                    For i = 1 To gintTeach
                        If InStr(1, Teach(i).strZoku2, Trim(CMBGetItemString(Combo1, Combo1.SelectedIndex))) > 0 Then
                            CheckBoxAR(i).CheckState = CheckState.Checked
                            UMflg = 1
                        End If
                    Next i
                Case DialogResult.Cancel

            End Select

        End If
    End Sub

    ''' <summary>
    ''' Calls the class-specific layout helper with the same geometry and the shared paging fields,
    ''' and hooks each box to the empty state-changed handler.
    ''' </summary>
    Private Sub ArrangeClassCheckBoxes()
        CDialogCheckBoxD(500, 50, CheckBoxAR, 10, PageLow, 20, PagePer, PageMax, WidthMax, PageNow, AddressOf CheckBoxAR_CheckStateChanged, Nothing, Nothing, Nothing)

    End Sub

    Private Sub ArrangeRoomCheckBoxes()
        RDialogCheckBoxD(500, 50, CheckBoxAR, 10, PageLow, 20, PagePer, PageMax, WidthMax, PageNow, AddressOf CheckBoxAR_CheckStateChanged, Nothing, Nothing, Nothing)

    End Sub

    Private Sub ArrangeLessonCheckBoxes()
        LDialogCheckBoxD(500, 50, CheckBoxAR, 10, PageLow, 20, PagePer, PageMax, WidthMax, PageNow, AddressOf CheckBoxAR_CheckStateChanged, Nothing, Nothing, Nothing)

    End Sub

    ''' <summary>
    ''' The teacher helper takes one more trailing argument than the other three helpers; otherwise
    ''' the call matches the other steps.
    ''' </summary>
    Private Sub ArrangeTeachCheckBoxes()
        TDialogCheckBoxD(500, 50, CheckBoxAR, 10, PageLow, 20, PagePer, PageMax, WidthMax, PageNow, AddressOf CheckBoxAR_CheckStateChanged, Nothing, Nothing, Nothing, Nothing)

    End Sub

End Class
