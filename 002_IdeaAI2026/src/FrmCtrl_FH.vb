Imports System.Windows.Forms
Imports System.Math

''' <summary>
''' Find-and-replace dialog over six data sets: classes, rooms, lessons, teachers, JUGYO records and
''' Sentaku records. One position, made of currentBlock, currentIndex, currentCRLT_Ind and
''' currentCol, is shared by every step. AdjustIndex moves it one field past the last hit.
''' FindTargetThing scans from it and stores the next hit in it. ReplaceCheckorOperate re-tests and
''' edits the field it names. StringKind carries the matched text variant from strcontains to
''' ChangeTargetString. The search text, replace text, checkboxes and window position are kept with
''' GetSetting and SaveSetting under the CTRLHF section.
''' </summary>
Public Class FrmCtrl_FH
#Region "Singleton"
    ' Singletonを実現するための情報
    Private Shared _instance As FrmCtrl_FH

    ''' <summary>
    ''' Returns the single form, building a new one if the previous one was disposed, as a closed
    ''' form would be. A new instance runs Load again and reloads all saved settings.
    ''' </summary>
    Public Shared ReadOnly Property Instance As FrmCtrl_FH
        Get
            ' This runs on every access, not only when the form is built.
            Application.EnableVisualStyles()
            If _instance Is Nothing OrElse _instance.IsDisposed Then
                _instance = New FrmCtrl_FH()
            End If
            Return _instance
        End Get
    End Property
#End Region
    ''' <summary>
    ''' Record count per block, keyed 1 to 6. It is built by putMAXintoDictionary and read by
    ''' retryIndex, for the backward start record, and by AdjustIndex, for the end test and the
    ''' record it wraps to. It is a snapshot, so between refreshes it can differ from the live gint
    ''' counts that FindTargetThing reads directly.
    ''' </summary>
    Dim dic_gintMAX As Dictionary(Of Integer, Integer)
    ''' <summary>
    ''' Kept equal to both search boxes and to the saved setting by the TextChanged handlers. Every
    ''' find and replace path returns early when it is "", because strcontains would match any
    ''' field.
    ''' </summary>
    Dim TargetString As String ' 検索に使用
    ''' <summary>
    ''' Set from the text box only when the box is not empty. The Replace routines read it for text
    ''' columns, room capacity and school category, while reference columns take a combo's
    ''' SelectedIndex instead.
    ''' </summary>
    Dim ReplaceString As String ' 置換に使用
    ''' <summary>
    ''' Set to 1 or -1 by the two find buttons and read only by FindNext. Load starts it at 1.
    ''' </summary>
    Dim Direction As Integer '＋なら次を検索、ーなら前を検索
    ''' <summary>
    ''' True only between a successful find and the replace that uses it. Both find buttons clear it
    ''' before searching, and Replace clears it once the change is applied. Replace reads it to
    ''' choose between re-checking a pending hit and searching first.
    ''' </summary>
    Dim ReplaceFound As Boolean
    ''' <summary>
    ''' The block number picks the data set: 1 class, 2 room, 3 lesson, 4 teacher, 5 JUGYO, 6
    ''' Sentaku.
    ''' </summary>
    Dim currentBlock As Integer
    ''' <summary>
    ''' Record number inside the current block. FindTargetThing keeps it between 1 and the count
    ''' while scanning. AdjustIndex briefly uses 0 and count + 1 to mark that the position has run
    ''' off an end and must move into another block.
    ''' </summary>
    Dim currentIndex As Integer
    ''' <summary>
    ''' Used only in block 6: the entry within the Sentaku record.
    ''' </summary>
    Dim currentCRLT_Ind As Integer
    ''' <summary>
    ''' Column within the block: 1–7 for blocks 1–3, 1–8 for block 4, 1–5 for block 5, and 1–8 for
    ''' block 6.
    ''' </summary>
    Dim currentCol As Integer
    ''' <summary>
    ''' Paired with oldIndex as the point where AdjustIndex stops recursing when the position has
    ''' wrapped all the way round.
    ''' </summary>
    Dim oldBlock As Integer
    ''' <summary>
    ''' Record index of the last successful find, saved by both find buttons after the hit has been
    ''' stored in currentIndex.
    ''' </summary>
    Dim oldIndex As Integer
    ''' <summary>
    ''' Which variant strcontains last matched, 1 to 7, read by ChangeTargetString.
    ''' </summary>
    Dim StringKind As Integer
    ''' <summary>
    ''' True makes the next press of the replace button only search. Only Load sets it to True. The
    ''' first press, or any find made on the replace tab, clears it.
    ''' </summary>
    Dim firstreplace As Boolean
    ''' <summary>
    ''' Repeats the last search in the direction last used. Direction 0 counts as forward.
    ''' </summary>
    Friend Sub FindNext()
        ' Checked here as well as in the button handlers, so F3, Enter and the replace path all
        ' report an empty search text before any button handler runs.
        If TargetString = "" Then
            MessageBox.Show(mdi2020.Instance, "検索文字列を入力してください。", "検索と置換")
            Exit Sub
        End If
        ' PerformClick goes through the buttons' own Click handlers, so Direction, ReplaceFound,
        ' AdjustIndex and ControlsVisibleSet are all handled there, not here.
        If Direction > -1 Then
            Button_FindForward.PerformClick()
        Else
            Button_FindBackward.PerformClick()
        End If
    End Sub
    ''' <summary>
    ''' Shows the one replacement input that suits the field at the current position: the text box,
    ''' ComboNen, or one of the reference combos.
    ''' </summary>
    Private Sub ControlsVisibleSet()
        ' Any exception, for example from refilling a combo, is swallowed. Visibility set before
        ' the failure stays, and later settings are skipped.
        Try
            Dim wkCombo As System.Windows.Forms.ComboBox
            Dim wkIntState As Integer
            ' For lessons (block 5) and Sentaku entries (block 6), the reference combo for the hit
            ' column is refilled before it is shown.
            If currentBlock = 5 Then
                ' Column numbers are those of FindTargetThing's lesson block (5): 2 teacher, 3
                ' lesson, 4 class, 5 room. Column 1, the record name, uses the text box and needs
                ' no list.
                Select Case currentCol
                    Case 2
                        wkCombo = ComboB_ReplaceTeach
                        wkIntState = -1
                        TeachCHG(wkCombo, wkIntState, True)
                        ' The field is reassigned from the local after the call. Because it is a
                        ' WithEvents field, any new object it holds takes over the Handles events.
                        ComboB_ReplaceTeach = wkCombo
                        ComboB_ReplaceTeach.Visible = True
                    Case 3
                        wkCombo = ComboB_ReplaceLesson
                        wkIntState = -1
                        LessonCHG(wkCombo, wkIntState, True)
                        ComboB_ReplaceLesson = wkCombo
                        ComboB_ReplaceLesson.Visible = True
                    Case 4
                        wkCombo = ComboB_ReplaceClass
                        wkIntState = -1
                        ClassCHG(wkCombo, wkIntState, True)
                        ComboB_ReplaceClass = wkCombo
                        ComboB_ReplaceClass.Visible = True
                    Case 5
                        wkCombo = ComboB_ReplaceRoom
                        wkIntState = -1
                        RoomCHG(wkCombo, wkIntState, True)
                        ComboB_ReplaceRoom = wkCombo
                        ComboB_ReplaceRoom.Visible = True
                End Select
            End If
            ' In block 6, entry columns 5 to 8 map to teacher, lesson, class and room, the same
            ' order as block 5's columns 2 to 5. Columns 1 to 4 are text and use the text box.
            If currentBlock = 6 Then
                Select Case currentCol
                    Case 5
                        wkCombo = ComboB_ReplaceTeach
                        wkIntState = -1
                        TeachCHG(wkCombo, wkIntState, True)
                        ComboB_ReplaceTeach = wkCombo
                        ComboB_ReplaceTeach.Visible = True
                    Case 6
                        wkCombo = ComboB_ReplaceLesson
                        wkIntState = -1
                        LessonCHG(wkCombo, wkIntState, True)
                        ComboB_ReplaceLesson = wkCombo
                        ComboB_ReplaceLesson.Visible = True
                    Case 7
                        wkCombo = ComboB_ReplaceClass
                        wkIntState = -1
                        ClassCHG(wkCombo, wkIntState, True)
                        ComboB_ReplaceClass = wkCombo
                        ComboB_ReplaceClass.Visible = True
                    Case 8
                        wkCombo = ComboB_ReplaceRoom
                        wkIntState = -1
                        RoomCHG(wkCombo, wkIntState, True)
                        ComboB_ReplaceRoom = wkCombo
                        ComboB_ReplaceRoom.Visible = True
                End Select
            End If
            ' The column-to-input map per block follows the Replace routines. For example,
            ' teachers (block 4) use the class combo for column 5 and ComboNen for column 6.
            Select Case currentBlock
                Case 1
                    ' Class columns 1, 2, 3, 6 and 7 are free text, column 5 uses ComboNen and
                    ' column 4 the teacher combo, which is what ReplaceClass reads for each of
                    ' them.
                    TextB_ReplaceText.Visible = (currentCol = 1 Or currentCol = 2 Or currentCol = 3 Or currentCol = 6) Or
                                                currentCol = 7
                    ComboNen.Visible = (currentCol = 5)
                    ComboB_ReplaceClass.Visible = False
                    ComboB_ReplaceRoom.Visible = False
                    ComboB_ReplaceLesson.Visible = False
                    ComboB_ReplaceTeach.Visible = (currentCol = 4)
                    ' For a class's column 4 the teacher combo is refilled after its visibility
                    ' has been set, so the list offered reflects the current teacher records.
                    If currentCol = 4 Then
                        wkCombo = ComboB_ReplaceTeach
                        wkIntState = -1
                        TeachCHG(wkCombo, wkIntState, True)
                        ComboB_ReplaceTeach = wkCombo
                        ComboB_ReplaceTeach.Visible = True
                    End If
                Case 2
                    ' Room columns 1 to 4, 6 and 7 use the text box, including column 4, the
                    ' capacity, which ReplaceRoom parses as a number. ComboNen serves column 5.
                    TextB_ReplaceText.Visible = (currentCol = 1 Or currentCol = 2 Or currentCol = 3 Or currentCol = 4 Or
                                                currentCol = 6) Or
                                                currentCol = 7
                    ComboNen.Visible = (currentCol = 5)
                    ComboB_ReplaceClass.Visible = False
                    ComboB_ReplaceRoom.Visible = False
                    ComboB_ReplaceLesson.Visible = False
                    ComboB_ReplaceTeach.Visible = False
                Case 3
                    ' For lessons, column 4 shows the room combo, whose SelectedIndex
                    ' ReplaceLesson stores as the room number. The text box serves columns 1, 2, 3
                    ' and 6, and ComboNen column 5.
                    TextB_ReplaceText.Visible = (currentCol = 1 Or currentCol = 2 Or currentCol = 3) Or currentCol = 6
                    ComboNen.Visible = (currentCol = 5)
                    ComboB_ReplaceClass.Visible = False
                    ComboB_ReplaceRoom.Visible = (currentCol = 4)
                    ComboB_ReplaceLesson.Visible = False
                    ComboB_ReplaceTeach.Visible = False
                Case 4
                    ' Teacher columns 1 to 4, 7 and 8 are text. Column 5 uses the class combo,
                    ' because ReplaceTeach writes the class combo's index into intRoom, and column
                    ' 6 uses ComboNen.
                    TextB_ReplaceText.Visible = (currentCol = 1 Or currentCol = 2 Or currentCol = 3 Or currentCol = 4 Or
                                                currentCol = 7) Or
                                                currentCol = 8
                    ComboNen.Visible = (currentCol = 6)
                    ComboB_ReplaceClass.Visible = (currentCol = 5)
                    ComboB_ReplaceRoom.Visible = False
                    ComboB_ReplaceLesson.Visible = False
                    ComboB_ReplaceTeach.Visible = False
                Case 5
                    ' Only the record name (column 1) is text in block 5. The other four columns
                    ' each show the combo for the record type they point at, and ComboNen is never
                    ' used.
                    TextB_ReplaceText.Visible = (currentCol = 1)
                    ComboB_ReplaceTeach.Visible = (currentCol = 2)
                    ComboB_ReplaceLesson.Visible = (currentCol = 3)
                    ComboB_ReplaceClass.Visible = (currentCol = 4)
                    ComboB_ReplaceRoom.Visible = (currentCol = 5)
                    ComboNen.Visible = False
                Case 6
                    ' Columns 1 to 3 are the Sentaku record's header names and column 4 is the
                    ' entry's JName, all edited as text. Columns 5 to 8 are the entry's
                    ' references.
                    TextB_ReplaceText.Visible = (currentCol = 1 Or currentCol = 2 Or currentCol = 3) Or currentCol = 4
                    ComboB_ReplaceTeach.Visible = (currentCol = 5)
                    ComboB_ReplaceLesson.Visible = (currentCol = 6)
                    ComboB_ReplaceClass.Visible = (currentCol = 7)
                    ComboB_ReplaceRoom.Visible = (currentCol = 8)
                    ComboNen.Visible = False
            End Select
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Restores the window position, the search and replace texts and the eight category
    ''' checkboxes, resets the search position, takes a snapshot of the record counts, and stacks
    ''' the reference combos over the text box. All steps sit in one Try, so a failure in an early
    ''' step, such as a stored value CInt cannot parse, skips every later step, including the
    ''' checkbox restore.
    ''' </summary>
    Private Sub FrmCtrl_FH_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' The position is stored multiplied by GSngSysFntHRatio and divided here. With ratio
            ' 1.25, a top of 200 is saved as 250 and read back as 200. With nothing stored, the
            ' default 30 is divided once: ratio 1.5 gives 20.
            Me.Top = CInt(CInt(GetSetting("ideaAI2026T", "CTRLHF", "ATOP", CStr(30))) / GSngSysFntHRatio)
            Me.Left = CInt(CInt(GetSetting("ideaAI2026T", "CTRLHF", "ALEFT", CStr(30))) / GSngSysFntHRatio)
            ' The search position starts at block 1, record 0, going forward, and the first
            ' replace press only finds.
            firstreplace = True
            ' oldBlock and oldIndex start equal to the reset position, which gives AdjustIndex a
            ' stop point before any find has succeeded.
            oldBlock = 1
            currentBlock = 1
            oldIndex = 0
            currentIndex = 0
            Direction = 1
            ' The saved search text is written to the find tab's box only when one exists. The
            ' mirroring handler then copies it to the replace tab's box and saves it again.
            TargetString = GetSetting("ideaAI2026T", "CTRLHF", "TargetFindString", "")
            If TargetString <> "" Then
                ' Setting the text fires TextChanged, which copies it to the replace tab's search
                ' box.
                TextB_TargetTextF.Text = TargetString
            End If
            ' ReplaceString is set directly, because the text box's TextChanged stores only
            ' non-empty text and would never restore it otherwise. Setting the box then saves the
            ' same string back.
            ReplaceString = GetSetting("ideaAI2026T", "CTRLHF", "ReplaceString", "")
            If ReplaceString <> "" Then
                TextB_ReplaceText.Text = ReplaceString
            End If
            sComb2Set(ComboNen, "")

            ' Record counts are captured here and refreshed by AdjustIndex before each search.
            ' AdjustIndex and retryIndex use this snapshot.
            putMAXintoDictionary()
            ' Set here as well as in SelectedIndexChanged, so the button matches whichever tab is
            ' selected when the form first opens.
            Button_ReplaceNext.Visible = TabControl1.SelectedIndex = 1

            ' A missing setting defaults to 1 (Checked). Setting each CheckState below fires its
            ' CheckedChanged handler, which writes the value back.
            GINT_HF_TargetFindMeisho = IntState(CInt(GetSetting("ideaAI2026T", "CTRLHF", "TargetFindMeisho", CStr(1))))
            GINT_HF_TargetFindClass = IntState(CInt(GetSetting("ideaAI2026T", "CTRLHF", "TargetFindClass", CStr(1))))
            GINT_HF_TargetFindRoom = IntState(CInt(GetSetting("ideaAI2026T", "CTRLHF", "TargetFindRoom", CStr(1))))
            GINT_HF_TargetFindLesson = IntState(CInt(GetSetting("ideaAI2026T", "CTRLHF", "TargetFindLesson", CStr(1))))
            GINT_HF_TargetFindTeach = IntState(CInt(GetSetting("ideaAI2026T", "CTRLHF", "TargetFindTeach", CStr(1))))
            GINT_HF_TargetFindJID = IntState(CInt(GetSetting("ideaAI2026T", "CTRLHF", "TargetFindJID", CStr(1))))
            GINT_HF_TargetFindJUGYO = IntState(CInt(GetSetting("ideaAI2026T", "CTRLHF", "TargetFindJUGYO", CStr(1))))
            GINT_HF_TargetFindSENTAKU = IntState(CInt(GetSetting("ideaAI2026T", "CTRLHF", "TargetFindSENTAKU", CStr(1))))
            CheckB_TargetFindMeisho.CheckState = GINT_HF_TargetFindMeisho
            CheckB_TargetFindClass.CheckState = GINT_HF_TargetFindClass
            CheckB_TargetFindRoom.CheckState = GINT_HF_TargetFindRoom
            CheckB_TargetFindLesson.CheckState = GINT_HF_TargetFindLesson
            CheckB_TargetFindTeach.CheckState = GINT_HF_TargetFindTeach
            CheckB_TargetFindJID.CheckState = GINT_HF_TargetFindJID
            CheckB_TargetFindJUGYO.CheckState = GINT_HF_TargetFindJUGYO
            CheckB_TargetFindSENTAKU.CheckState = GINT_HF_TargetFindSENTAKU
            '===========================================================================
            ComboB_ReplaceClass.Top = TextB_ReplaceText.Top
            ' All reference combos share the text box's slot. ControlsVisibleSet shows only one of
            ' them at a time.
            ComboB_ReplaceRoom.Top = TextB_ReplaceText.Top
            ComboB_ReplaceLesson.Top = TextB_ReplaceText.Top
            ComboB_ReplaceTeach.Top = TextB_ReplaceText.Top
            ' currentCol is still 0 here, so in block 1 no column condition holds and every
            ' replacement input stays hidden until the first find sets a column.
            ControlsVisibleSet()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The raw CheckState is saved. The search tests &gt; 0, so any state other than Unchecked (0)
    ''' counts as on.
    ''' </summary>
    Private Sub CheckB_TargetFindMeisho_CheckedChanged(sender As Object, e As EventArgs) Handles CheckB_TargetFindMeisho.CheckedChanged
        GINT_HF_TargetFindMeisho = CheckB_TargetFindMeisho.CheckState
        ' Saved on every change, under the same name Load reads, so the choice survives closing
        ' and reopening the dialog.
        SaveSetting("ideaAI2026T", "CTRLHF", "TargetFindMeisho", CStr(GINT_HF_TargetFindMeisho))
    End Sub
    ''' <summary>
    ''' The class checkbox gates block 1 together with 名称等, and on its own it gates the class column
    ''' of JUGYO (column 4) and Sentaku entries (column 7).
    ''' </summary>
    Private Sub CheckB_TargetFindClass_CheckedChanged(sender As Object, e As EventArgs) Handles CheckB_TargetFindClass.CheckedChanged
        GINT_HF_TargetFindClass = CheckB_TargetFindClass.CheckState
        SaveSetting("ideaAI2026T", "CTRLHF", "TargetFindClass", CStr(GINT_HF_TargetFindClass))
    End Sub
    ''' <summary>
    ''' The room checkbox gates block 2 together with 名称等, and the room column of JUGYO (5) and
    ''' Sentaku entries (8).
    ''' </summary>
    Private Sub CheckB_TargetFindRoom_CheckedChanged(sender As Object, e As EventArgs) Handles CheckB_TargetFindRoom.CheckedChanged
        GINT_HF_TargetFindRoom = CheckB_TargetFindRoom.CheckState
        SaveSetting("ideaAI2026T", "CTRLHF", "TargetFindRoom", CStr(GINT_HF_TargetFindRoom))
    End Sub

    ''' <summary>
    ''' The lesson checkbox gates block 3 together with 名称等, and the lesson column of JUGYO (3) and
    ''' Sentaku entries (6).
    ''' </summary>
    Private Sub CheckB_TargetFindLesson_CheckedChanged(sender As Object, e As EventArgs) Handles CheckB_TargetFindLesson.CheckedChanged
        GINT_HF_TargetFindLesson = CheckB_TargetFindLesson.CheckState
        SaveSetting("ideaAI2026T", "CTRLHF", "TargetFindLesson", CStr(GINT_HF_TargetFindLesson))
    End Sub
    ''' <summary>
    ''' The teacher checkbox gates block 4 together with 名称等, and the teacher column of JUGYO (2)
    ''' and Sentaku entries (5).
    ''' </summary>
    Private Sub CheckB_TargetFindTeach_CheckedChanged(sender As Object, e As EventArgs) Handles CheckB_TargetFindTeach.CheckedChanged
        GINT_HF_TargetFindTeach = CheckB_TargetFindTeach.CheckState
        SaveSetting("ideaAI2026T", "CTRLHF", "TargetFindTeach", CStr(GINT_HF_TargetFindTeach))
    End Sub
    ''' <summary>
    ''' The JID checkbox gates no block by itself. It controls the record-name column 1 of JUGYO and
    ''' columns 1 to 4 of Sentaku records, the header names and JName.
    ''' </summary>
    Private Sub CheckB_TargetFindJID_CheckedChanged(sender As Object, e As EventArgs) Handles CheckB_TargetFindJID.CheckedChanged
        GINT_HF_TargetFindJID = CheckB_TargetFindJID.CheckState
        SaveSetting("ideaAI2026T", "CTRLHF", "TargetFindJID", CStr(GINT_HF_TargetFindJID))
    End Sub
    ''' <summary>
    ''' The JUGYO checkbox alone decides whether block 5 is scanned at all. Its columns are then
    ''' filtered by the other checkboxes.
    ''' </summary>
    Private Sub CheckB_TargetFindJUGYO_CheckedChanged(sender As Object, e As EventArgs) Handles CheckB_TargetFindJUGYO.CheckedChanged
        GINT_HF_TargetFindJUGYO = CheckB_TargetFindJUGYO.CheckState
        SaveSetting("ideaAI2026T", "CTRLHF", "TargetFindJUGYO", CStr(GINT_HF_TargetFindJUGYO))
    End Sub
    ''' <summary>
    ''' The SENTAKU checkbox alone decides whether block 6 is scanned. As in block 5, each column
    ''' inside is filtered by its own category checkbox.
    ''' </summary>
    Private Sub CheckB_TargetFindSENTAKU_CheckedChanged(sender As Object, e As EventArgs) Handles CheckB_TargetFindSENTAKU.CheckedChanged
        GINT_HF_TargetFindSENTAKU = CheckB_TargetFindSENTAKU.CheckState
        SaveSetting("ideaAI2026T", "CTRLHF", "TargetFindSENTAKU", CStr(GINT_HF_TargetFindSENTAKU))
    End Sub

    ''' <summary>
    ''' Looks up the name of the record that an index field points at (kind 1 class, 2 room, 3
    ''' lesson, 4 teacher). The result is CInt of a Boolean, so a hit comes back as -1, and callers
    ''' compare with -1. An index above the current count returns 0 (no match).
    ''' </summary>
    Private Function strcontains_FindIndexAndString(ByVal wkindex As Integer, ByVal kind As Integer, ByVal target As String) As Integer
        ' Only the upper bound is tested, against the live count. A kind other than 1 to 4 matches
        ' no Case and falls through to 0, the same as a miss.
        Select Case kind
            Case 1 'クラス
                If wkindex <= gintClass Then
                    Return CInt(strcontains(Class_Renamed(wkindex).strName, target))
                End If
            Case 2 ' 教室
                If wkindex <= gintRoom Then
                    Return CInt(strcontains(Room(wkindex).strName, target))
                End If
            Case 3 ' 科目
                If wkindex <= gintLesson Then
                    Return CInt(strcontains(Lesson(wkindex).strName, target))
                End If
            Case 4 ' 先生
                If wkindex <= gintTeach Then
                    Return CInt(strcontains(Teach(wkindex).strName, target))
                End If
        End Select
        Return 0
    End Function
    ''' <summary>
    ''' Tries the target as typed, then its narrow, wide, upper-case, lower-case, katakana and
    ''' hiragana forms, all converted with the Japanese locale (1041), and stops at the first that
    ''' matches. Only the target is converted, never str_refer, and width and case are never
    ''' converted together. For example, "abc" finds "ABC" as kind 4, but it does not find
    ''' full-width upper-case letters. A Nothing field never matches.
    ''' </summary>
    Private Function strcontains(ByVal str_refer As String, ByVal target As String) As Boolean
        ' An exception from StrConv or Contains returns False, so a field that cannot be tested is
        ' treated as a miss and the search moves on.
        Try
            If Not str_refer Is Nothing Then
                ' String.Contains returns True for an empty target, so every non-Nothing field
                ' would match. Every caller therefore checks that its search text is not "" first.
                If str_refer.Contains(target) Then
                    ' StringKind is a side effect of every call, including calls from the combo
                    ' handlers. ReplaceCheckorOperate calls this again right before replacing, so
                    ' the kind that ChangeTargetString reads always belongs to the field being
                    ' changed.
                    StringKind = 1
                    Return True
                End If
                ' Variants are tried in a fixed order and the first match wins. A target that
                ' already matches as typed is kind 1, even if its narrow form would also match.
                If str_refer.Contains(StrConv(target, vbNarrow, 1041)) Then
                    StringKind = 2
                    Return True
                End If
                If str_refer.Contains(StrConv(target, vbWide, 1041)) Then
                    StringKind = 3
                    Return True
                End If
                If str_refer.Contains(StrConv(target, vbUpperCase, 1041)) Then
                    StringKind = 4
                    Return True
                End If
                If str_refer.Contains(StrConv(target, vbLowerCase, 1041)) Then
                    StringKind = 5
                    Return True
                End If
                ' Kana conversion turns hiragana in the target into katakana, so searching "あ"
                ' finds a field that holds "ア" as kind 6. Kind 7 covers the reverse.
                If str_refer.Contains(StrConv(target, vbKatakana, 1041)) Then
                    StringKind = 6
                    Return True
                End If
                If str_refer.Contains(StrConv(target, vbHiragana, 1041)) Then
                    StringKind = 7
                    Return True
                End If
            End If
        Catch ex As Exception
            Return False
        End Try
        Return False
    End Function
    ''' <summary>
    ''' Sets the starting point after FindTargetThing changes block. Forward starts at record 1,
    ''' entry 1, column 1. Backward starts at the block's last record, and column 8 is used for
    ''' every block; columns a block does not have are simply skipped by the downward scan.
    ''' </summary>
    Private Sub retryIndex(ByVal borf As Integer)
        ' borf is 1 or -1 at every call in this class, and only its sign is tested. The caller has
        ' already added it to currentBlock.
        If borf > 0 Then
            If currentBlock > 6 Then currentBlock = 1
            ' currentCRLT_Ind only matters in block 6, but setting it to 1 on every forward block
            ' change means entering block 6 always starts at its first entry.
            currentIndex = 1
            currentCRLT_Ind = 1
            currentCol = 1
        Else
            ' currentBlock has just been stepped by borf, so 0 wraps to 6 here and 7 wraps to 1 in
            ' the forward branch.
            If currentBlock <= 0 Then
                currentBlock = 6
            End If
            ' The backward start is the last record of the new block, taken from the snapshot. For
            ' example, with 12 rooms, moving back from block 3 into block 2 gives record 12 and
            ' column 8. The room scan then runs columns 8 down to 1, and column 8 holds no field,
            ' so nothing is tested there.
            currentIndex = dic_gintMAX(currentBlock)
            currentCol = 8
            ' Backward into block 6 starts at the last entry of the last Sentaku record. The other
            ' blocks leave currentCRLT_Ind as it was.
            If currentBlock = 6 Then
                currentCRLT_Ind = Sentaku(gintSJyugyo).intCRLTMAX
            End If
        End If
    End Sub
    ''' <summary>
    ''' Scans from the stored position in direction borf (1 forward, -1 backward), block by block,
    ''' record by record and column by column. On the first field strcontains accepts, it hands the
    ''' hit to the matching frmShows routine, stores record and column (and entry in block 6), and
    ''' returns True. After seven block visits without a hit it shows a message and returns False.
    ''' The find buttons call AdjustIndex first, so the previous hit is not found again.
    ''' </summary>
    Private Function FindTargetThing(ByVal borf As Integer) As Boolean
        Dim totalcount As Integer = 0
        ' The far end of the record loop: the live count going forward, 1 going backward.
        Dim index_max As Integer
        Dim wkindex As Integer
        Dim wkcol As Integer
        Dim wkCRLT_Ind As Integer
        ' lastvalue is the last column in the scan direction. firstvalue and lastCRLT bound the
        ' entry loop, used only in block 6.
        Dim firstvalue As Integer
        Dim lastvalue As Integer
        Dim lastCRLT As Integer
' The GoTo comes back above this Dim, so its initializer runs again on every jump and start takes
' the currentCol that retryIndex just set. totalcount is declared above the label, so it survives
' the jumps and counts block visits across the whole search.
FINDROLLBACK:
        Dim start As Integer = currentCol
        ' Each Case adds one to totalcount before it scans, so the loop allows seven block visits.
        ' That is all six blocks plus the starting block a second time, from its other end, which
        ' covers the part before the starting point. A block whose checkbox is off still uses up a
        ' visit.
        Do While totalcount <= 6
            ' retryIndex and AdjustIndex wrap currentBlock into 1 to 6 before each pass, so one
            ' Case always runs and adds to totalcount.
            Select Case currentBlock
                Case 1
                    totalcount += 1
                    ' Name-detail blocks 1–4 are searched only when both 名称等 and their own
                    ' category are checked. Blocks 5 and 6 ignore 名称等.
                    If GINT_HF_TargetFindMeisho > 0 And GINT_HF_TargetFindClass > 0 Then
                        wkindex = currentIndex
                        If borf > 0 Then
                            index_max = gintClass
                        Else
                            index_max = 1
                        End If
                        ' Class records have seven searchable columns. The column loop runs from
                        ' start up to 7 going forward, or down to 1 going backward.
                        If borf > 0 Then
                            lastvalue = 7
                        Else
                            lastvalue = 1
                        End If
                        ' Step borf runs the same loop both ways: forward from currentIndex up to
                        ' the count, backward down to record 1. If the start is already past the
                        ' limit, the body does not run and the block is left at once.
                        For wkindex = currentIndex To index_max Step borf
                            ' Example, backward from record 4, column 3 of the class block:
                            ' columns 3, 2 and 1 of record 4 are tested, then 7 down to 1 of
                            ' records 3, 2 and 1. After that the block number drops to 0 and
                            ' retryIndex moves the search to block 6.
                            For wkcol = start To lastvalue Step borf
                                If wkcol = 1 Then
                                    If strcontains(Class_Renamed(wkindex).strName, TargetString) Then
                                        ' ClsShow gets the record number as text and the column.
                                        ' The position is stored straight after, so the next
                                        ' AdjustIndex steps on from exactly this field.
                                        frmShows.ClsShow(CStr(wkindex), wkcol)
                                        currentCol = wkcol
                                        currentIndex = wkindex
                                        Return True
                                    End If
                                End If
                                If wkcol = 2 Then
                                    If strcontains(Class_Renamed(wkindex).strName1, TargetString) Then
                                        frmShows.ClsShow(CStr(wkindex), wkcol)
                                        currentCol = wkcol
                                        currentIndex = wkindex
                                        Return True
                                    End If
                                End If
                                If wkcol = 3 Then
                                    If strcontains(Class_Renamed(wkindex).strName2, TargetString) Then
                                        frmShows.ClsShow(CStr(wkindex), wkcol)
                                        currentCol = wkcol
                                        currentIndex = wkindex
                                        Return True
                                    End If
                                End If
                                ' Column 4 (strZoku3) is searched as plain text here, but
                                ' ReplaceClass fills it with the chosen teacher's name. That is
                                ' why ControlsVisibleSet shows the teacher combo for it.
                                If wkcol = 4 Then
                                    If strcontains(Class_Renamed(wkindex).strZoku3, TargetString) Then
                                        frmShows.ClsShow(CStr(wkindex), wkcol)
                                        currentCol = wkcol
                                        currentIndex = wkindex
                                        Return True
                                    End If
                                End If
                                ' Column 5 (strZoku1) is replaced from ComboNen, so once edited
                                ' through this form it holds one of that list's items.
                                If wkcol = 5 Then
                                    If strcontains(Class_Renamed(wkindex).strZoku1, TargetString) Then
                                        frmShows.ClsShow(CStr(wkindex), wkcol)
                                        currentCol = wkcol
                                        currentIndex = wkindex
                                        Return True
                                    End If
                                End If
                                If wkcol = 6 Then
                                    If strcontains(Class_Renamed(wkindex).strZoku2, TargetString) Then
                                        frmShows.ClsShow(CStr(wkindex), wkcol)
                                        currentCol = wkcol
                                        currentIndex = wkindex
                                        Return True
                                    End If
                                End If
                                If wkcol = 7 Then
                                    ' Column 7 holds the school category as text from
                                    ' GakkoFLG_from_Int, so the search matches the displayed
                                    ' category and not the stored integer.
                                    If strcontains(GakkoFLG_from_Int(Class_Renamed(wkindex).intSchool), TargetString) Then
                                        frmShows.ClsShow(CStr(wkindex), wkcol)
                                        currentCol = wkcol
                                        currentIndex = wkindex
                                        Return True
                                    End If
                                End If
                            Next
                            ' After each record, columns restart from the first (forward) or last
                            ' (backward), so only the record the search started in begins mid-way.
                            If borf > 0 Then
                                currentCol = 1
                                start = 1
                            Else
                                currentCol = 7
                                start = 7
                            End If
                        Next
                        ' Both the exhausted and the disabled paths go to the next block and start
                        ' over at the label. This keeps totalcount counting every block, enabled
                        ' or not.
                        currentBlock += borf
                        retryIndex(borf)
                        GoTo FINDROLLBACK
                    Else
                        currentBlock += borf
                        retryIndex(borf)
                        GoTo FINDROLLBACK
                    End If
                ' Rooms follow the class pattern, with RomShow for display. Column 4 is the
                ' integer capacity, turned into text for matching.
                Case 2
                    totalcount += 1
                    If GINT_HF_TargetFindMeisho > 0 And GINT_HF_TargetFindRoom > 0 Then
                        wkindex = currentIndex
                        If borf > 0 Then
                            index_max = gintRoom
                        Else
                            index_max = 1
                        End If
                        If borf > 0 Then
                            lastvalue = 7
                        Else
                            lastvalue = 1
                        End If
                        For wkindex = currentIndex To index_max Step borf
                            For wkcol = start To lastvalue Step borf
                                If wkcol = 1 Then
                                    If strcontains(Room(wkindex).strName, TargetString) Then
                                        frmShows.RomShow(CStr(wkindex), wkcol)
                                        currentCol = wkcol
                                        currentIndex = wkindex
                                        Return True
                                    End If
                                End If
                                If wkcol = 2 Then
                                    If strcontains(Room(wkindex).strName1, TargetString) Then
                                        frmShows.RomShow(CStr(wkindex), wkcol)
                                        currentCol = wkcol
                                        currentIndex = wkindex
                                        Return True
                                    End If
                                End If
                                If wkcol = 3 Then
                                    If strcontains(Room(wkindex).strName2, TargetString) Then
                                        frmShows.RomShow(CStr(wkindex), wkcol)
                                        currentCol = wkcol
                                        currentIndex = wkindex
                                        Return True
                                    End If
                                End If
                                If wkcol = 4 Then
                                    ' The capacity is matched as text, so searching "4" also finds
                                    ' a room of 40 or 14.
                                    If strcontains(Room(wkindex).intLEN.ToString(), TargetString) Then
                                        frmShows.RomShow(CStr(wkindex), wkcol)
                                        currentCol = wkcol
                                        currentIndex = wkindex
                                        Return True
                                    End If
                                End If
                                ' Room column 5 is strZoku3 and column 6 strZoku1. Keep this order
                                ' in step with ReplaceRoom, which edits by the same column
                                ' numbers.
                                If wkcol = 5 Then
                                    If strcontains(Room(wkindex).strZoku3, TargetString) Then
                                        frmShows.RomShow(CStr(wkindex), wkcol)
                                        currentCol = wkcol
                                        currentIndex = wkindex
                                        Return True
                                    End If
                                End If
                                If wkcol = 6 Then
                                    If strcontains(Room(wkindex).strZoku1, TargetString) Then
                                        frmShows.RomShow(CStr(wkindex), wkcol)
                                        currentCol = wkcol
                                        currentIndex = wkindex
                                        Return True
                                    End If
                                End If
                                If wkcol = 7 Then
                                    If strcontains(Room(wkindex).strZoku2, TargetString) Then
                                        frmShows.RomShow(CStr(wkindex), wkcol)
                                        currentCol = wkcol
                                        currentIndex = wkindex
                                        Return True
                                    End If
                                End If
                            Next
                            If borf > 0 Then
                                currentCol = 1
                                start = 1
                            Else
                                currentCol = 7
                                start = 7
                            End If
                        Next
                        currentBlock += borf
                        retryIndex(borf)
                        GoTo FINDROLLBACK
                    Else
                        currentBlock += borf
                        retryIndex(borf)
                        GoTo FINDROLLBACK
                    End If
                ' Lessons have seven columns. Column 4 is the room link, matched through the
                ' room's name, and column 7 is the school category.
                Case 3
                    totalcount += 1
                    If GINT_HF_TargetFindMeisho > 0 And GINT_HF_TargetFindLesson > 0 Then
                        wkindex = currentIndex
                        If borf > 0 Then
                            index_max = gintLesson
                        Else
                            index_max = 1
                        End If
                        If borf > 0 Then
                            lastvalue = 7
                        Else
                            lastvalue = 1
                        End If
                        For wkindex = currentIndex To index_max Step borf
                            For wkcol = start To lastvalue Step borf
                                If wkcol = 1 Then
                                    If strcontains(Lesson(wkindex).strName, TargetString) Then
                                        frmShows.LsnShow(CStr(wkindex), wkcol)
                                        currentCol = wkcol
                                        currentIndex = wkindex
                                        Return True
                                    End If
                                End If
                                If wkcol = 2 Then
                                    If strcontains(Lesson(wkindex).strName1, TargetString) Then
                                        frmShows.LsnShow(CStr(wkindex), wkcol)
                                        currentCol = wkcol
                                        currentIndex = wkindex
                                        Return True
                                    End If
                                End If
                                If wkcol = 3 Then
                                    If strcontains(Lesson(wkindex).strName2, TargetString) Then
                                        frmShows.LsnShow(CStr(wkindex), wkcol)
                                        currentCol = wkcol
                                        currentIndex = wkindex
                                        Return True
                                    End If
                                End If
                                If wkcol = 4 Then
                                    ' The lesson's room column matches through the room's name,
                                    ' not the number stored in intRoom.
                                    If strcontains_FindIndexAndString(Lesson(wkindex).intRoom, 2, TargetString) = -1 Then
                                        frmShows.LsnShow(CStr(wkindex), wkcol)
                                        currentCol = wkcol
                                        currentIndex = wkindex
                                        Return True
                                    End If
                                End If
                                If wkcol = 5 Then
                                    If strcontains(Lesson(wkindex).strZoku2, TargetString) Then
                                        frmShows.LsnShow(CStr(wkindex), wkcol)
                                        currentCol = wkcol
                                        currentIndex = wkindex
                                        Return True
                                    End If
                                End If
                                If wkcol = 6 Then
                                    If strcontains(Lesson(wkindex).strZoku1, TargetString) Then
                                        frmShows.LsnShow(CStr(wkindex), wkcol)
                                        currentCol = wkcol
                                        currentIndex = wkindex
                                        Return True
                                    End If
                                End If
                                ' The category text is trimmed here, while the class block matches
                                ' it untrimmed. The two agree unless the search text itself begins
                                ' or ends with spaces.
                                If wkcol = 7 Then
                                    If strcontains(Trim(GakkoFLG_from_Int(Lesson(wkindex).intSchool)), TargetString) Then
                                        frmShows.LsnShow(CStr(wkindex), wkcol)
                                        currentCol = wkcol
                                        currentIndex = wkindex
                                        Return True
                                    End If
                                End If
                            Next
                            If borf > 0 Then
                                currentCol = 1
                                start = 1
                            Else
                                currentCol = 7
                                start = 7
                            End If
                        Next
                        currentBlock += borf
                        retryIndex(borf)
                        GoTo FINDROLLBACK
                    Else
                        currentBlock += borf
                        retryIndex(borf)
                        GoTo FINDROLLBACK
                    End If
                ' Teachers are the only name-detail block with eight columns, so its column loops
                ' and resets use 8 instead of 7.
                Case 4
                    totalcount += 1
                    If GINT_HF_TargetFindMeisho > 0 And GINT_HF_TargetFindTeach > 0 Then
                        wkindex = currentIndex
                        If borf > 0 Then
                            index_max = gintTeach
                        Else
                            index_max = 1
                        End If
                        If borf > 0 Then
                            ' Teachers have columns 1 to 8: strName, strName1, strName2, strZoku6,
                            ' the class named by intRoom, strZoku1, strZoku2 and strZoku4.
                            lastvalue = 8
                        Else
                            lastvalue = 1
                        End If
                        For wkindex = currentIndex To index_max Step borf
                            For wkcol = start To lastvalue Step borf
                                If wkcol = 1 Then
                                    If strcontains(Teach(wkindex).strName, TargetString) Then
                                        frmShows.TeaShow(CStr(wkindex), wkcol)
                                        currentCol = wkcol
                                        currentIndex = wkindex
                                        Return True
                                    End If
                                End If
                                If wkcol = 2 Then
                                    If strcontains(Teach(wkindex).strName1, TargetString) Then
                                        frmShows.TeaShow(CStr(wkindex), wkcol)
                                        currentCol = wkcol
                                        currentIndex = wkindex
                                        Return True
                                    End If
                                End If
                                If wkcol = 3 Then
                                    If strcontains(Teach(wkindex).strName2, TargetString) Then
                                        frmShows.TeaShow(CStr(wkindex), wkcol)
                                        currentCol = wkcol
                                        currentIndex = wkindex
                                        Return True
                                    End If
                                End If
                                If wkcol = 4 Then
                                    If strcontains(Teach(wkindex).strZoku6, TargetString) Then
                                        frmShows.TeaShow(CStr(wkindex), wkcol)
                                        currentCol = wkcol
                                        currentIndex = wkindex
                                        Return True
                                    End If
                                End If
                                If wkcol = 5 Then
                                    ' Teach.intRoom is looked up as a class (kind 1), the same
                                    ' index that ReplaceClass writes when it links a teacher to a
                                    ' class.
                                    If strcontains_FindIndexAndString(Teach(wkindex).intRoom, 1, TargetString) = -1 Then
                                        frmShows.TeaShow(CStr(wkindex), wkcol)
                                        currentCol = wkcol
                                        currentIndex = wkindex
                                        Return True
                                    End If
                                End If
                                If wkcol = 6 Then
                                    If strcontains(Teach(wkindex).strZoku1, TargetString) Then
                                        frmShows.TeaShow(CStr(wkindex), wkcol)
                                        currentCol = wkcol
                                        currentIndex = wkindex
                                        Return True
                                    End If
                                End If
                                If wkcol = 7 Then
                                    If strcontains(Teach(wkindex).strZoku2, TargetString) Then
                                        frmShows.TeaShow(CStr(wkindex), wkcol)
                                        currentCol = wkcol
                                        currentIndex = wkindex
                                        Return True
                                    End If
                                End If
                                ' Column 8 (strZoku4) is the last teacher column. A backward scan
                                ' of the next record starts here, from the reset below.
                                If wkcol = 8 Then
                                    If strcontains(Teach(wkindex).strZoku4, TargetString) Then
                                        frmShows.TeaShow(CStr(wkindex), wkcol)
                                        currentCol = wkcol
                                        currentIndex = wkindex
                                        Return True
                                    End If
                                End If
                            Next
                            If borf > 0 Then
                                currentCol = 1
                                start = 1
                            Else
                                ' Backward, the previous teacher record is scanned from column 8,
                                ' because this block has eight columns and the other name-detail
                                ' blocks seven.
                                currentCol = 8
                                start = 8
                            End If
                        Next
                        currentBlock += borf
                        retryIndex(borf)
                        GoTo FINDROLLBACK
                    Else
                        currentBlock += borf
                        retryIndex(borf)
                        GoTo FINDROLLBACK
                    End If
                Case 5
                    totalcount += 1
                    ' The lesson block is gated only by its own checkbox. Each column is then
                    ' gated by the checkbox for what it names: JID for the name, then teacher,
                    ' lesson, class and room.
                    If GINT_HF_TargetFindJUGYO > 0 Then
                        wkindex = currentIndex
                        If borf > 0 Then
                            index_max = gintJyugyo
                        Else
                            index_max = 1
                        End If
                        start = currentCol
                        If borf > 0 Then
                            ' JUGYO records have five columns: the record name, then the teacher,
                            ' lesson, class and room named by CRLT(0).
                            lastvalue = 5
                        Else
                            lastvalue = 1
                        End If
                        ' Example going forward: starting at record 2, column 3, columns 3 to 5 of
                        ' record 2 are tested, then columns 1 to 5 of every later record up to
                        ' gintJyugyo.
                        For wkindex = currentIndex To index_max Step borf
                            If wkcol >= 6 Then
                                If borf > 0 Then
                                    start = 1
                                Else
                                    start = 5
                                End If
                            End If
                            For wkcol = start To lastvalue Step borf
                                If wkcol = 1 Then
                                    If GINT_HF_TargetFindJID > 0 Then
                                        If strcontains(JUGYO(wkindex).strName, TargetString) Then
                                            ' If the display call throws, the hit still counts as
                                            ' found, but currentIndex and currentCol keep their
                                            ' earlier values.
                                            Try
                                                frmShows.JUGYO_Show(wkindex, wkcol)
                                                currentIndex = wkindex
                                                currentCol = wkcol
                                                Return True
                                            Catch ex As Exception
                                                Return True
                                            End Try
                                        End If
                                    End If
                                End If
                                If wkcol = 2 Then
                                    ' Only CRLT(0) is examined for JUGYO records; any other
                                    ' entries are not searched here.
                                    If GINT_HF_TargetFindTeach > 0 AndAlso strcontains(Teach(JUGYO(wkindex).CRLT(0).intT).strName, TargetString) Then
                                        Try
                                            frmShows.JUGYO_Show(wkindex, wkcol)
                                            currentIndex = wkindex
                                            currentCol = wkcol
                                            Return True
                                        Catch ex As Exception
                                            Return True
                                        End Try
                                    End If
                                End If
                                If wkcol = 3 Then
                                    If GINT_HF_TargetFindLesson > 0 AndAlso strcontains(Lesson(JUGYO(wkindex).CRLT(0).intL).strName, TargetString) Then
                                        Try
                                            frmShows.JUGYO_Show(wkindex, wkcol)
                                            currentIndex = wkindex
                                            currentCol = wkcol
                                            Return True
                                        Catch ex As Exception
                                            Return True
                                        End Try
                                    End If
                                End If
                                If wkcol = 4 Then
                                    If GINT_HF_TargetFindClass > 0 AndAlso strcontains(Class_Renamed(JUGYO(wkindex).CRLT(0).intC).strName, TargetString) Then
                                        Try
                                            frmShows.JUGYO_Show(wkindex, wkcol)
                                            currentIndex = wkindex
                                            currentCol = wkcol
                                            Return True
                                        Catch ex As Exception
                                            Return True
                                        End Try
                                    End If
                                End If
                                If wkcol = 5 Then
                                    If GINT_HF_TargetFindRoom > 0 AndAlso strcontains(Room(JUGYO(wkindex).CRLT(0).intR).strName, TargetString) Then
                                        Try
                                            frmShows.JUGYO_Show(wkindex, wkcol)
                                            currentIndex = wkindex
                                            currentCol = wkcol
                                            Return True
                                        Catch ex As Exception
                                            Return True
                                        End Try
                                    End If
                                End If
                            Next
                            If borf > 0 Then
                                currentCol = 1
                                start = 1
                            Else
                                ' Backward, the previous record starts at column 6. The downward
                                ' loop finds no field there and goes on to column 5.
                                currentCol = 6
                                start = 6
                            End If
                        Next
                        currentBlock += borf
                        retryIndex(borf)
                        GoTo FINDROLLBACK
                    Else
                        currentBlock += borf
                        retryIndex(borf)
                        GoTo FINDROLLBACK
                    End If
                ' Sentaku is the only block with three nested loops: records, then entries (CRLT
                ' index), then columns 1 to 8.
                Case 6
                    totalcount += 1
                    ' Sentaku records are scanned by record, then by entry (CRLT index), then by
                    ' column.
                    If GINT_HF_TargetFindSENTAKU > 0 Then
                        wkindex = currentIndex
                        If borf > 0 Then
                            index_max = gintSJyugyo
                        Else
                            index_max = 1
                        End If
                        For wkindex = currentIndex To index_max Step borf
                            ' An entry index outside 1..intCRLTMAX, such as the 0 set when a
                            ' record is left backward, is replaced by this record's first entry
                            ' (forward) or last entry (backward).
                            firstvalue = currentCRLT_Ind
                            If borf > 0 Then
                                If currentCRLT_Ind <= 0 OrElse currentCRLT_Ind > Sentaku(wkindex).intCRLTMAX Then
                                    firstvalue = 1
                                End If
                                lastCRLT = Sentaku(wkindex).intCRLTMAX
                            Else
                                If currentCRLT_Ind <= 0 OrElse currentCRLT_Ind > Sentaku(wkindex).intCRLTMAX Then
                                    firstvalue = Sentaku(wkindex).intCRLTMAX
                                End If
                                lastCRLT = 1
                            End If
                            ' start is re-read from currentCol for every record, so after the
                            ' per-record reset below the next record begins at column 1 (forward)
                            ' or 8 (backward).
                            start = currentCol
                            If borf > 0 Then
                                lastvalue = 8
                            Else
                                lastvalue = 1
                            End If
                            ' A record with intCRLTMAX 0 gives 1 To 0 going forward and 0 To 1
                            ' Step -1 going backward. Neither runs, so a record with no entries is
                            ' skipped, header names included.
                            For wkCRLT_Ind = firstvalue To lastCRLT Step borf
                                For wkcol = start To lastvalue Step borf
                                    ' Columns 1–3 are the record's header names and are searched
                                    ' only when the ID/name checkbox is on.
                                    If GINT_HF_TargetFindJID > 0 AndAlso (borf > 0 OrElse wkCRLT_Ind <= 1) Then
                                        If wkcol = 1 Then
                                            If strcontains(Sentaku(wkindex).strName, TargetString) Then
                                                Try
                                                    frmShows.SJyugyo_Show(wkindex, 0, 0, wkcol)
                                                    currentIndex = wkindex
                                                    ' The entry number is saved with header hits too, so
                                                    ' AdjustIndex steps on from the entry the header
                                                    ' check was made with.
                                                    currentCRLT_Ind = wkCRLT_Ind
                                                    currentCol = wkcol
                                                    Return True
                                                Catch ex As Exception
                                                    Return True
                                                End Try
                                            End If
                                        End If
                                        If wkcol = 2 Then
                                            If strcontains(Sentaku(wkindex).strName1, TargetString) Then
                                                Try
                                                    frmShows.SJyugyo_Show(wkindex, 0, 0, wkcol)
                                                    currentIndex = wkindex
                                                    currentCRLT_Ind = wkCRLT_Ind
                                                    currentCol = wkcol
                                                    Return True
                                                Catch ex As Exception
                                                    Return True
                                                End Try
                                            End If
                                        End If
                                        If wkcol = 3 Then
                                            If strcontains(Sentaku(wkindex).strName2, TargetString) Then
                                                Try
                                                    frmShows.SJyugyo_Show(wkindex, 0, 0, wkcol)
                                                    currentIndex = wkindex
                                                    currentCRLT_Ind = wkCRLT_Ind
                                                    currentCol = wkcol
                                                    Return True
                                                Catch ex As Exception
                                                    Return True
                                                End Try
                                            End If
                                        End If

                                    End If

                                    ' Column 4 is the entry's own name, JName, and like the header
                                    ' names it needs the JID checkbox.
                                    If wkcol = 4 Then
                                        If GINT_HF_TargetFindJID > 0 AndAlso strcontains(Sentaku(wkindex).JName(wkCRLT_Ind), TargetString) Then
                                            Try
                                                ' The entry columns 4–8 are passed on as 1–5 (column
                                                ' - 3). For example, the lesson column 6 becomes 3.
                                                ' Header hits pass 0 for the entry and field
                                                ' instead, plus the column.
                                                frmShows.SJyugyo_Show(wkindex, wkCRLT_Ind, wkcol - 3, 0)
                                                currentIndex = wkindex
                                                currentCRLT_Ind = wkCRLT_Ind
                                                currentCol = wkcol
                                                Return True
                                            Catch ex As Exception
                                                Return True
                                            End Try
                                        End If
                                    End If
                                    If wkcol = 5 Then

                                        ' The entry's references are followed through
                                        ' CRLT(wkCRLT_Ind), so each entry is matched against the
                                        ' name of the teacher, lesson, class or room it points at.
                                        If GINT_HF_TargetFindTeach > 0 AndAlso strcontains(Teach(Sentaku(wkindex).CRLT(wkCRLT_Ind).intT).strName, TargetString) Then
                                            Try
                                                frmShows.SJyugyo_Show(wkindex, wkCRLT_Ind, wkcol - 3, 0)
                                                currentIndex = wkindex
                                                currentCRLT_Ind = wkCRLT_Ind
                                                currentCol = wkcol
                                                Return True
                                            Catch ex As Exception
                                                Return True
                                            End Try
                                        End If
                                    End If
                                    If wkcol = 6 Then
                                        If GINT_HF_TargetFindLesson > 0 AndAlso strcontains(Lesson(Sentaku(wkindex).CRLT(wkCRLT_Ind).intL).strName, TargetString) Then
                                            Try
                                                frmShows.SJyugyo_Show(wkindex, wkCRLT_Ind, wkcol - 3, 0)
                                                currentIndex = wkindex
                                                currentCRLT_Ind = wkCRLT_Ind
                                                currentCol = wkcol
                                                Return True
                                            Catch ex As Exception
                                                Return True
                                            End Try
                                        End If
                                    End If
                                    If wkcol = 7 Then
                                        If GINT_HF_TargetFindClass > 0 AndAlso strcontains(Class_Renamed(Sentaku(wkindex).CRLT(wkCRLT_Ind).intC).strName, TargetString) Then
                                            Try
                                                frmShows.SJyugyo_Show(wkindex, wkCRLT_Ind, wkcol - 3, 0)
                                                currentIndex = wkindex
                                                currentCRLT_Ind = wkCRLT_Ind
                                                currentCol = wkcol
                                                Return True
                                            Catch ex As Exception
                                                Return True
                                            End Try
                                        End If
                                    End If
                                    If wkcol = 8 Then
                                        If GINT_HF_TargetFindRoom > 0 AndAlso strcontains(Room(Sentaku(wkindex).CRLT(wkCRLT_Ind).intR).strName, TargetString) Then
                                            Try
                                                frmShows.SJyugyo_Show(wkindex, wkCRLT_Ind, wkcol - 3, 0)
                                                currentIndex = wkindex
                                                currentCRLT_Ind = wkCRLT_Ind
                                                currentCol = wkcol
                                                Return True
                                            Catch ex As Exception
                                                Return True
                                            End Try
                                        End If
                                    End If
                                Next
                                ' Going forward, later entries start at column 4, so the header
                                ' columns 1–3 are checked only alongside the first entry visited.
                                If borf > 0 Then
                                    currentCol = 4
                                    start = 4
                                Else
                                    currentCol = 8
                                    start = 8
                                End If
                            Next
                            ' Forward, the next record starts at entry 1, column 1, so its header
                            ' columns are tested along with its first entry.
                            If borf > 0 Then
                                currentCRLT_Ind = 1
                                currentCol = 1
                                start = 1
                            Else
                                currentCRLT_Ind = 0
                                currentCol = 8
                                start = 8
                            End If
                        Next
                        currentBlock += borf
                        retryIndex(borf)
                        GoTo FINDROLLBACK
                    Else
                        currentBlock += borf
                        retryIndex(borf)
                        GoTo FINDROLLBACK
                    End If
            End Select
        Loop
        ' This is reached only after the seventh block visit, so a miss means all enabled
        ' categories were scanned in full.
        MessageBox.Show(mdi2020.Instance, "検索文字列が見つかりませんでした。", "検索")
        ' On a miss the position is not restored. It stays wherever the last block visit left it,
        ' and the next search steps from there.
        Return False
    End Function

    ''' <summary>
    ''' Keys are block numbers 1–6; values are the record counts at the moment of the call.
    ''' </summary>
    Private Sub putMAXintoDictionary()
        ' A new dictionary is built on every call, so Add never meets a key that already exists.
        dic_gintMAX = New Dictionary(Of Integer, Integer)
        dic_gintMAX.Add(1, gintClass)
        dic_gintMAX.Add(2, gintRoom)
        dic_gintMAX.Add(3, gintLesson)
        dic_gintMAX.Add(4, gintTeach)
        dic_gintMAX.Add(5, gintJyugyo)
        dic_gintMAX.Add(6, gintSJyugyo)
    End Sub

    ''' <summary>
    ''' Moves the position one column past the last hit before a search, so the search does not stop
    ''' on the same field again. A column that runs off either end wraps into the next or previous
    ''' record. A record past either end moves to the next or previous block, recursing once to
    ''' settle.
    ''' </summary>
    Private Function AdjustIndex(ByVal borf As Integer) As Boolean
        ' The function never returns True, and both find buttons ignore its result. Only the
        ' position it leaves behind matters.
        Dim index_max As Integer
        ' Counts come from the dictionary, refreshed here from the gint globals that
        ' FindTargetThing reads directly.
        putMAXintoDictionary()
        ' index_max is the count of the block the position is in before any move. It is not
        ' updated when the block changes further down, so the end tests below use the starting
        ' block's count.
        index_max = dic_gintMAX(currentBlock)
        Select Case currentBlock
            Case 1
                ' Forward from record 3, column 7: column 8 moves to record 4, column 1. Backward
                ' from record 3, column 1: column 0 moves to record 2, column 7.
                currentCol += borf
                If currentCol <= 0 Then
                    If borf < 0 Then
                        currentIndex += borf
                        currentCol = 7
                    End If
                End If
                If currentCol >= 8 Then
                    If borf > 0 Then
                        currentIndex += borf
                        currentCol = 1
                    End If
                End If
            Case 2
                ' Rooms wrap exactly like classes, at columns 0 and 8, with the same direction
                ' tests.
                currentCol += borf
                If currentCol <= 0 Then
                    If borf < 0 Then
                        currentIndex += borf
                        currentCol = 7
                    End If
                End If
                If currentCol >= 8 Then
                    If borf > 0 Then
                        currentIndex += borf
                        currentCol = 1
                    End If
                End If
            Case 3
                ' From lessons on, the wrap tests do not check borf. The column alone decides
                ' whether the record changes.
                currentCol += borf
                If currentCol <= 0 Then
                    currentIndex += borf
                    currentCol = 7
                End If
                If currentCol >= 8 Then
                    currentIndex += borf
                    currentCol = 1
                End If
            Case 4
                ' Teachers use columns 1 to 8, so the wrap points are 0 and 9, and the backward
                ' wrap lands on column 8.
                currentCol += borf
                If currentCol <= 0 Then
                    currentIndex += borf
                    currentCol = 8
                End If
                If currentCol >= 9 Then
                    currentIndex += borf
                    currentCol = 1
                End If
            Case 5
                ' JUGYO records have five columns, so the wrap points are 0 and 6.
                currentCol += borf
                If currentCol <= 0 Then
                    currentIndex += borf
                    currentCol = 5
                End If
                If currentCol >= 6 Then
                    currentIndex += borf
                    currentCol = 1
                End If
            Case 6
                currentCol += borf
                ' In block 6, columns 1–3 are header fields that go only with entry 1. Going below
                ' column 1 on entry 1 moves to the previous entry's column 8.
                If currentCol <= 0 Then    '若か大きい方向
                    If currentCRLT_Ind <= 1 Then
                        currentCRLT_Ind += borf
                        currentCol = 8
                    End If
                End If
                ' On any entry after the first, dropping to column 3 or below moves to the
                ' previous entry's column 8, because the header columns are not repeated per
                ' entry.
                If currentCol <= 3 Then    '若か大きい方向
                    If currentCRLT_Ind > 1 Then
                        currentCRLT_Ind += borf
                        currentCol = 8
                    End If
                End If
                ' Past column 8, the next entry starts at column 4. If there is no next entry, the
                ' column resets to 1 for the next Sentaku record, which the block below then
                ' selects.
                If currentCol >= 9 Then
                    ' For example, with intCRLTMAX 3, entry 2 at column 9 becomes entry 3 at
                    ' column 4. Entry 3 at column 9 becomes entry 4, which is past the end, so the
                    ' column becomes 1 and the record change below applies.
                    currentCRLT_Ind += borf
                    If currentCRLT_Ind <= Sentaku(currentIndex).intCRLTMAX Then
                        currentCol = 4
                    Else
                        currentCol = 1
                    End If
                End If
                ' Changing entry may leave the Sentaku record. Entry 0 moves to the previous
                ' record and takes its last entry. An entry beyond intCRLTMAX moves to the next
                ' record, starting at entry 1 with column 0.
                If currentIndex <= index_max AndAlso currentIndex >= 1 Then
                    ' Example: backward from record 5, entry 1, column 1. Column 0 turns into
                    ' entry 0 at column 8 above, and here the position moves to record 4 at its
                    ' last entry, column 8. If the new record is 1, the entry stays 0 and
                    ' FindTargetThing takes the record's last entry itself.
                    If currentCRLT_Ind <= 0 Then
                        currentIndex += borf
                        If currentIndex > 1 Then
                            currentCRLT_Ind = Sentaku(currentIndex).intCRLTMAX
                        End If
                    End If
                    If currentCRLT_Ind > Sentaku(currentIndex).intCRLTMAX Then
                        currentIndex += borf
                        If currentIndex <= index_max Then
                            currentCol = 0
                            currentCRLT_Ind = 1
                        End If
                    End If
                End If
        End Select
        ' Forward past the last record of a block: index 0 and column 9 make the recursive call's
        ' own step land on the next block's record 1, column 1. For example, in the class block,
        ' column 10 is 8 or more, so the index becomes 1 and the column 1.
        If currentIndex > index_max Then
            If borf > 0 Then
                currentIndex = 0
                currentCol = 9
                ' Forward past the last record moves to the next block, and the column 9 set above
                ' makes the recursive call's step land on column 1 of record 1.
                currentBlock += 1
                ' Going past block 6 wraps to block 1 with column 0, so the recursive step lands
                ' on column 1.
                If currentBlock > 6 Then
                    currentBlock = 1
                    currentCol = 0
                    currentIndex = 0
                End If
                ' Recursion stops when the wrap comes back to the block and index recorded at the
                ' last hit. oldIndex is updated after each successful find, and oldBlock is set
                ' only at Load.
                If oldBlock = currentBlock AndAlso oldIndex = currentIndex Then
                    Return False
                End If
                ' The recursive call's result is discarded. It only settles the position inside
                ' the new block.
                AdjustIndex(borf)
            End If
        End If
        ' Backward past record 1: the index is set to count + 1 and the column to 0, and the
        ' recursive call steps into the last column of the last record. For example, with 10
        ' classes, index 11 and column 0 become column -1, then index 10, column 7.
        If currentIndex <= 0 Then
            If borf < 0 Then
                ' Backward past record 1 moves to the previous block, and the count + 1 set below
                ' lets the recursive call step onto its last record.
                currentBlock -= 1
                currentCol = 0
                If currentBlock <= 0 Then
                    ' Wrapping below block 1 goes to block 6 with column 9, so the recursive step
                    ' starts at column 8.
                    currentBlock = 6
                    currentCol = 9
                End If
                currentIndex = dic_gintMAX(currentBlock) + 1
                If oldBlock = currentBlock AndAlso oldIndex = currentIndex Then
                    Return False
                Else
                    AdjustIndex(borf)
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' The replace button exists only on the replace tab (index 1).
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabControl1.SelectedIndexChanged
        Button_ReplaceNext.Visible = TabControl1.SelectedIndex = 1
    End Sub
    Private Sub TextB_TargetTextF_TextChanged(sender As Object, e As EventArgs) Handles TextB_TargetTextF.TextChanged
        ' The inequality check stops the two mirrored boxes from re-triggering each other. Setting
        ' H fires H's handler, which finds the texts equal and does nothing.
        If TextB_TargetTextH.Text <> TextB_TargetTextF.Text Then
            TextB_TargetTextH.Text = TextB_TargetTextF.Text
            TargetString = TextB_TargetTextF.Text
            ' Saved on every keystroke, so the last search text is the one Load restores next
            ' time.
            SaveSetting("ideaAI2026T", "CTRLHF", "TargetFindString", TargetString)
        End If
    End Sub
    ''' <summary>
    ''' Mirror of the find box's handler, for the search box on the replace tab.
    ''' </summary>
    Private Sub TextB_TargetTextH_TextChanged(sender As Object, e As EventArgs) Handles TextB_TargetTextH.TextChanged
        If TextB_TargetTextH.Text <> TextB_TargetTextF.Text Then
            TextB_TargetTextF.Text = TextB_TargetTextH.Text
            TargetString = TextB_TargetTextH.Text
            SaveSetting("ideaAI2026T", "CTRLHF", "TargetFindString", TargetString)
        End If
    End Sub
    Private Sub TextB_ReplaceText_TextChanged(sender As Object, e As EventArgs) Handles TextB_ReplaceText.TextChanged
        ' An empty box is never stored, so clearing it keeps the previous ReplaceString in use.
        If TextB_ReplaceText.Text <> "" Then
            ReplaceString = TextB_ReplaceText.Text
            SaveSetting("ideaAI2026T", "CTRLHF", "ReplaceString", ReplaceString)
        End If
    End Sub

    ''' <summary>
    ''' Forward search: records the direction for FindNext, steps past the previous hit, scans, and
    ''' on success arms the pending replace.
    ''' </summary>
    Private Sub Button_FindForward_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_FindForward.Click
        ' Direction is recorded even when the search text is empty and nothing else runs, so the
        ' next FindNext still goes this way.
        Direction = 1
        ' Cleared before the search, so a failed search leaves Replace with nothing pending.
        ReplaceFound = False
        If TargetString = "" Then
            MessageBox.Show(mdi2020.Instance, "検索文字列を入力してください。", "検索と置換")
            Exit Sub
        End If
        ' The step past the previous hit must come before the search, or the search would return
        ' the same field again.
        AdjustIndex(1)
        ' FindTargetThing shows its own message on a miss, so nothing else is reported here.
        If FindTargetThing(1) Then
            ReplaceFound = True
            ' A find made on the replace tab counts as that first press, so the next replace press
            ' changes the field at once.
            If TabControl1.SelectedTab Is TabPageReplace Then
                firstreplace = False
            End If
            ' Saved for AdjustIndex, which stops its wrap-around when it gets back to this record.
            oldIndex = currentIndex
        End If
        ' Runs after a miss too, so the replacement input shown follows wherever the failed scan
        ' left the position.
        ControlsVisibleSet()
        ' Brought forward after the hit has been handed to frmShows, so the dialog stays in front
        ' of other windows.
        Me.BringToFront()
    End Sub

    ''' <summary>
    ''' Mirror of Button_FindForward_Click with borf -1 throughout.
    ''' </summary>
    Private Sub Button_FindBackward_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_FindBackward.Click
        Direction = -1
        ReplaceFound = False
        If TargetString = "" Then
            MessageBox.Show(mdi2020.Instance, "検索文字列を入力してください。", "検索と置換")
            Exit Sub
        End If
        AdjustIndex(-1)
        If FindTargetThing(-1) Then
            ReplaceFound = True
            If TabControl1.SelectedTab Is TabPageReplace Then
                firstreplace = False
            End If
            oldIndex = currentIndex
        End If
        ControlsVisibleSet()
        Me.BringToFront()
    End Sub

    ''' <summary>
    ''' Instance builds a fresh form if this close disposed it.
    ''' </summary>
    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        Me.Close()
    End Sub


    ''' <summary>
    ''' Reached through the F3 shortcut of the hidden menu strip.
    ''' </summary>
    Private Sub FindNextToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FindNextToolStripMenuItem.Click
        FindNext()
    End Sub
    ''' <summary>
    ''' With a pending hit, it re-checks the field and then replaces it. Without one, it searches
    ''' forward and jumps back to the label, so one call can both find and replace.
    ''' </summary>
    Friend Sub Replace()
' After a successful FindNext, ReplaceFound is True, so the jump back always takes the replace
' branch. The jump therefore happens at most once per call.
Replace:
        If TargetString = "" Then
            MessageBox.Show(mdi2020.Instance, "検索文字列を入力してください。", "検索と置換")
            Exit Sub
        End If
        ' The check runs first so data edited since the find is not changed blindly. ReplaceFound
        ' is cleared after the replace so the same hit cannot be applied twice.
        If ReplaceFound Then
            ' If the check fails because the field changed or its category was switched off, the
            ' hit stays pending, and the code still repaints and searches on below.
            If ReplaceCheckorOperate(False) = True Then
                ReplaceCheckorOperate(True)
                ReplaceFound = False
            End If
        Else
            ' FindNext searches in the last direction used, so a Replace after a backward find
            ' also looks backward for its first hit.
            FindNext()

            If Not ReplaceFound Then
                MessageBox.Show(mdi2020.Instance, "置換対象が見つかりませんでした。", "検索と置換", MessageBoxButtons.OK)
                Exit Sub
            End If
            GoTo Replace
        End If
        ' After the repaint the search moves on to the next hit in the last direction used, so a
        ' backward search keeps replacing backward.
        sfrmPaintALL()
        ' The next hit found here becomes the pending one, so the following Replace call applies
        ' it.
        FindNext()
    End Sub

    ''' <summary>
    ''' Enter (13) in either search box runs FindNext. Other keys pass through.
    ''' </summary>
    Private Sub TextB_TargetText_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextB_TargetTextF.KeyPress, TextB_TargetTextH.KeyPress
        Dim intkey As Integer
        intkey = Asc(e.KeyChar)
        ' e.Handled is not set, so the Enter key still reaches the text box after the search has
        ' run.
        If intkey <> 13 Then Exit Sub
        FindNext()
    End Sub
    ''' <summary>
    ''' Rebuilds the variant of the search text that strcontains last matched, so the text replaced
    ''' is the one actually present in the field. For example, searching "abc" in a field holding
    ''' "ABC" gives kind 4, and "ABC" is replaced.
    ''' </summary>
    Private Function ChangeTargetString() As String
        ' Any StringKind outside 1 to 7, such as the initial 0, falls through to the text as
        ' typed.
        Select Case StringKind
            Case 1
                Return TargetString
            Case 2
                Return StrConv(TargetString, vbNarrow, 1041)
            Case 3
                Return StrConv(TargetString, vbWide, 1041)
            Case 4
                Return StrConv(TargetString, vbUpperCase, 1041)
            Case 5
                Return StrConv(TargetString, vbLowerCase, 1041)
            Case 6
                Return StrConv(TargetString, vbKatakana, 1041)
            Case 7
                Return StrConv(TargetString, vbHiragana, 1041)
        End Select
        Return TargetString
    End Function
    ''' <summary>
    ''' Changes one field of Class_Renamed(currentIndex), chosen by currentCol. Text columns are
    ''' changed by string replacement of the matched variant, column 4 by moving a teacher link,
    ''' column 5 from ComboNen, and column 7 by converting a school category. ReplaceCheckorOperate
    ''' calls it only after strcontains has matched the same field, so StringKind belongs to that
    ''' field.
    ''' </summary>
    Private Sub ReplaceClass()
        ' Read first, while StringKind still holds the kind from the check that has just run on
        ' this field.
        Dim TargetString2 As String = ChangeTargetString()
        With Class_Renamed(currentIndex)
            Dim wkString As String = ""
            Select Case currentCol
                Case 1
                    Try
                        ' Every replace path bumps TesuCNT and ItteCount, sets gintUpdateFlg, and
                        ' calls the record's sItte routine before the field is written. Keep that
                        ' call ahead of the write.
                        TesuCNT += 1 : ItteCount += 1 : gintUpdateFlg = 1
                        sItteC(currentIndex)
                        ' The old name is kept so teachers that refer to this class by name can be
                        ' found and renamed along with it.
                        wkString = .strName
                        ' String.Replace changes every occurrence in this one field. For example,
                        ' "ABC-ABC" searched with "abc" and replaced with "X" becomes "X-X". The
                        ' search text is trimmed first, so surrounding spaces are never part of
                        ' what is replaced.
                        .strName = .strName.Replace(Trim(TargetString2), ReplaceString)
                        'クラスの名前が組人数を参照するので組人数の先生領域を書き換える
                        Dim imax As Integer = gintTeach
                        For ind As Integer = 1 To imax
                            ' Teachers are matched by exact trimmed equality with the old name,
                            ' not by containment, so only teachers holding exactly that class name
                            ' follow the rename.
                            If Trim(Teach(ind).strZoku3) = wkString Then
                                ' Each affected teacher gets its own sItteT call before its field
                                ' is written, the same order as for the class itself.
                                sItteT(ind)
                                Teach(ind).strZoku3 = Trim(.strName)
                            End If
                        Next
                    Catch ex As Exception
                    End Try
                ' Unlike column 1, columns 2 and 3 are not wrapped in Try, so an exception from
                ' String.Replace here reaches the caller.
                Case 2
                    TesuCNT += 1 : ItteCount += 1 : gintUpdateFlg = 1
                    sItteC(currentIndex)
                    .strName1 = .strName1.Replace(Trim(TargetString2), ReplaceString)
                Case 3
                    TesuCNT += 1 : ItteCount += 1 : gintUpdateFlg = 1
                    sItteC(currentIndex)
                    .strName2 = .strName2.Replace(Trim(TargetString2), ReplaceString)
                Case 4
                    Try
                        ' Only the first teacher whose strZoku3 equals this class name is
                        ' collected (Exit For), so at most one link is moved. A class with no
                        ' linked teacher is left unchanged.
                        Dim wklist_Teach As New List(Of Integer)
                        ' The combo's SelectedIndex is used as the Teach index itself, so position
                        ' n in the list stands for Teach(n).
                        Dim wkTeachIndex As Integer = ComboB_ReplaceTeach.SelectedIndex  '申請内容
                        ' oldtchind is still 0 when first compared, so the link moves for any
                        ' selected teacher except index 0, and a missing selection (turned into 0)
                        ' changes nothing.
                        Dim oldtchind As Integer
                        ' With no selection (-1) the teacher at index 0 is used.
                        If wkTeachIndex <= 0 Then wkTeachIndex = 0
                        Dim imax = gintTeach
                        For iint As Integer = 1 To imax
                            If Trim(Teach(iint).strZoku3) = Trim(.strName) Then
                                wklist_Teach.Add(iint)
                                Exit For
                            End If
                        Next
                        If wklist_Teach.Count > 0 AndAlso wkTeachIndex >= 0 Then
                            If oldtchind <> wkTeachIndex Then
                                TesuCNT += 1 : ItteCount += 1 : gintUpdateFlg = 1
                                sItteC(currentIndex)
                                For Each i As Integer In wklist_Teach
                                    oldtchind = i
                                    sItteT(i)
                                    ' The link is moved as a pair. The old teacher loses the class
                                    ' name and index, the chosen teacher gets both, and the class
                                    ' takes the chosen teacher's name.
                                    Teach(i).strZoku3 = ""
                                    Teach(i).intRoom = 0
                                    sItteT(wkTeachIndex)
                                    Teach(wkTeachIndex).strZoku3 = Trim(.strName)
                                    Teach(wkTeachIndex).intRoom = currentIndex
                                    .strZoku3 = Trim(Teach(wkTeachIndex).strName)
                                Next
                            End If

                        End If
                    Catch ex As Exception
                    End Try
                Case 5
                    Try
                        ' With no selection the first ComboNen item is used. An empty list throws,
                        ' and the catch leaves the field unchanged.
                        Dim seiret5 As Integer = ComboNen.SelectedIndex  '申請内容
                        If seiret5 <= 0 Then seiret5 = 0
                        If seiret5 >= 0 Then
                            ' The combo item is compared with the stored value first, so picking
                            ' the item already stored records no change.
                            If CStr(ComboNen.Items.Item(seiret5)) <> .strZoku1 Then
                                TesuCNT += 1 : ItteCount += 1 : gintUpdateFlg = 1
                                sItteC(currentIndex)
                                .strZoku1 = CStr(ComboNen.Items.Item(seiret5))
                            End If
                        End If
                    Catch ex As Exception
                    End Try
                Case 6
                    Try
                        TesuCNT += 1 : ItteCount += 1 : gintUpdateFlg = 1
                        sItteC(currentIndex)
                        .strZoku2 = .strZoku2.Replace(Trim(TargetString2), ReplaceString)
                    Catch ex As Exception
                    End Try
                Case 7
                    Try
                        ' If the category would stay the same, nothing is recorded and the field
                        ' is not touched.
                        If Trim(GakkoFLG_from_Int(.intSchool)) = Trim(ReplaceString) Then
                            Exit Sub
                        End If
                        ' The brackets 「」 are stripped, so 「高」 and 高 are both accepted. Only the
                        ' listed values, including "", are converted; anything else shows a
                        ' message and leaves the category unchanged.
                        Select Case Trim(ReplaceString).Replace("「", "").Replace("」", "")
                            Case "", "小", "中", "高", "高専", "大", "他"
                                TesuCNT += 1 : ItteCount += 1 : gintUpdateFlg = 1
                                sItteC(currentIndex)
                                ' GakkoFLG_to_Int receives the same bracket-free, trimmed text
                                ' that the Select above tested.
                                .intSchool = GakkoFLG_to_Int(Trim(ReplaceString).Replace("「", "").Replace("」", ""))
                            Case Else
                                MessageBox.Show(mdi2020.Instance, "学校区分として認識できない文字列です。学校区分は" & vbCrLf &
                                                                "「小」、「中」、「高」、「高専」、「大」、「他」のみが置換可能な文字列です。", "置換")
                        End Select
                    Catch ex As Exception
                    End Try
            End Select
        End With
    End Sub
    ''' <summary>
    ''' Room counterpart of ReplaceClass. Column 4 sets the capacity from the number in
    ''' ReplaceString, column 6 takes ComboNen, and the other columns use string replacement. No
    ''' other records are updated along with a room.
    ''' </summary>
    Private Sub ReplaceRoom()
        Dim TargetString2 As String = ChangeTargetString()
        With Room(currentIndex)
            Dim wkString As String = ""
            Select Case currentCol
                Case 1
                    Try
                        TesuCNT += 1 : ItteCount += 1 : gintUpdateFlg = 1
                        ' As in every path, the record's sItte routine runs and the counters are
                        ' bumped before the field is written.
                        sItteR(currentIndex)
                        wkString = .strName
                        .strName = .strName.Replace(Trim(TargetString2), ReplaceString)
                    Catch ex As Exception
                    End Try
                Case 2
                    TesuCNT += 1 : ItteCount += 1 : gintUpdateFlg = 1
                    sItteR(currentIndex)
                    .strName1 = .strName1.Replace(Trim(TargetString2), ReplaceString)
                Case 3
                    TesuCNT += 1 : ItteCount += 1 : gintUpdateFlg = 1
                    sItteR(currentIndex)
                    .strName2 = .strName2.Replace(Trim(TargetString2), ReplaceString)
                Case 4
                    Try
                        Dim value As Integer
                        ' The whole ReplaceString becomes the new capacity, not just the matched
                        ' digits. For example, 40 searched with "4" and replaced with "3" becomes
                        ' 3. Full-width digits are narrowed before parsing, so "１２" gives 12.
                        ' Non-numeric text leaves the capacity unchanged.
                        Dim won As Boolean = Int32.TryParse(StrConv(ReplaceString, vbNarrow, 1041), value)
                        ' TryParse failing leaves won False, so nothing is recorded and the
                        ' capacity keeps its value.
                        If won Then
                            If value <> .intLEN Then
                                TesuCNT += 1 : ItteCount += 1 : gintUpdateFlg = 1
                                sItteR(currentIndex)
                                .intLEN = value
                            End If
                        End If
                    Catch ex As Exception
                    End Try
                Case 5
                    TesuCNT += 1 : ItteCount += 1 : gintUpdateFlg = 1
                    sItteR(currentIndex)
                    .strZoku3 = .strZoku3.Replace(Trim(TargetString2), ReplaceString)
                Case 6
                    Try
                        Dim seiret6 As Integer = ComboNen.SelectedIndex  '申請内容
                        If seiret6 <= 0 Then seiret6 = 0
                        If seiret6 >= 0 Then
                            If CStr(ComboNen.Items.Item(seiret6)) <> .strZoku1 Then
                                TesuCNT += 1 : ItteCount += 1 : gintUpdateFlg = 1
                                sItteR(currentIndex)
                                .strZoku1 = CStr(ComboNen.Items.Item(seiret6))
                            End If
                        End If
                    Catch ex As Exception
                    End Try
                Case 7
                    Try
                        TesuCNT += 1 : ItteCount += 1 : gintUpdateFlg = 1
                        sItteR(currentIndex)
                        .strZoku2 = .strZoku2.Replace(Trim(TargetString2), ReplaceString)
                    Catch ex As Exception
                    End Try
            End Select
        End With
    End Sub
    ''' <summary>
    ''' Lesson counterpart of ReplaceClass. Text columns use string replacement, column 4 the room
    ''' combo, column 5 ComboNen, and column 7 is converted as a school category.
    ''' </summary>
    Private Sub ReplaceLesson()
        Dim TargetString2 As String = ChangeTargetString()
        With Lesson(currentIndex)
            Dim wkString As String = ""
            Select Case currentCol
                Case 1
                    Try
                        TesuCNT += 1 : ItteCount += 1 : gintUpdateFlg = 1
                        sItteL(currentIndex)

                        .strName = .strName.Replace(Trim(TargetString2), ReplaceString)
                    Catch ex As Exception
                    End Try
                Case 2
                    TesuCNT += 1 : ItteCount += 1 : gintUpdateFlg = 1
                    sItteL(currentIndex)
                    .strName1 = .strName1.Replace(Trim(TargetString2), ReplaceString)
                Case 3
                    TesuCNT += 1 : ItteCount += 1 : gintUpdateFlg = 1
                    sItteL(currentIndex)
                    .strName2 = .strName2.Replace(Trim(TargetString2), ReplaceString)
                Case 4
                    Try
                        ' The room combo's SelectedIndex is stored directly as the room number,
                        ' and -1 becomes 0.
                        If .intRoom <> ComboB_ReplaceRoom.SelectedIndex Then
                            TesuCNT += 1 : ItteCount += 1 : gintUpdateFlg = 1
                            sItteL(currentIndex)
                            .intRoom = ComboB_ReplaceRoom.SelectedIndex
                            If .intRoom <= 0 Then .intRoom = 0
                        End If
                    Catch ex As Exception
                    End Try
                Case 5
                    Try
                        Dim seiret5 As Integer = ComboNen.SelectedIndex  '申請内容
                        If seiret5 <= 0 Then seiret5 = 0
                        If seiret5 >= 0 Then
                            If CStr(ComboNen.Items.Item(seiret5)) <> .strZoku1 Then
                                TesuCNT += 1 : ItteCount += 1 : gintUpdateFlg = 1
                                sItteL(currentIndex)
                                .strZoku1 = CStr(ComboNen.Items.Item(seiret5))
                            End If
                        End If
                    Catch ex As Exception
                    End Try
                Case 6
                    Try
                        TesuCNT += 1 : ItteCount += 1 : gintUpdateFlg = 1
                        sItteL(currentIndex)
                        .strZoku2 = .strZoku2.Replace(Trim(TargetString2), ReplaceString)
                    Catch ex As Exception
                    End Try
                Case 7
                    Try
                        If Trim(GakkoFLG_from_Int(.intSchool)) = Trim(ReplaceString) Then
                            Exit Sub
                        End If

                        ' Same bracket handling and the same accepted list as the class category
                        ' column.
                        Select Case Trim(ReplaceString).Replace("「", "").Replace("」", "")
                            Case "", "小", "中", "高", "高専", "大", "他"

                                TesuCNT += 1 : ItteCount += 1 : gintUpdateFlg = 1
                                sItteL(currentIndex)
                                .intSchool = GakkoFLG_to_Int(Trim(ReplaceString).Replace("「", "").Replace("」", ""))

                            Case Else
                                MessageBox.Show(mdi2020.Instance, "学校区分として認識できない文字列です。学校区分は" & vbCrLf &
                                                                "「小」、「中」、「高」、「高専」、「大」、「他」のみが置換可能な文字列です。", "置換")

                        End Select

                    Catch ex As Exception
                    End Try
            End Select
        End With
    End Sub

    ''' <summary>
    ''' Teacher counterpart covering eight columns. Column 5 sets the class index from the class
    ''' combo, column 6 takes ComboNen, and the rest are string replacements.
    ''' </summary>
    Private Sub ReplaceTeach()
        Dim TargetString2 As String = ChangeTargetString()
        With Teach(currentIndex)
            Dim wkString As String = ""
            Select Case currentCol
                Case 1
                    Try
                        TesuCNT += 1 : ItteCount += 1 : gintUpdateFlg = 1
                        sItteT(currentIndex)
                        .strName = .strName.Replace(Trim(TargetString2), ReplaceString)
                    Catch ex As Exception
                    End Try
                Case 2
                    TesuCNT += 1 : ItteCount += 1 : gintUpdateFlg = 1
                    sItteT(currentIndex)
                    .strName1 = .strName1.Replace(Trim(TargetString2), ReplaceString)
                Case 3
                    TesuCNT += 1 : ItteCount += 1 : gintUpdateFlg = 1
                    sItteT(currentIndex)
                    .strName2 = .strName2.Replace(Trim(TargetString2), ReplaceString)
                Case 4
                    TesuCNT += 1 : ItteCount += 1 : gintUpdateFlg = 1
                    sItteT(currentIndex)
                    .strZoku6 = .strZoku6.Replace(Trim(TargetString2), ReplaceString)
                Case 5
                    Try
                        ' Teach.intRoom is written from the class combo; it holds a class index,
                        ' as in ReplaceClass column 4.
                        If .intRoom <> ComboB_ReplaceClass.SelectedIndex Then
                            TesuCNT += 1 : ItteCount += 1 : gintUpdateFlg = 1
                            sItteT(currentIndex)
                            ' Only this teacher's intRoom is rewritten here. The class's strZoku3
                            ' and any other teacher linked to that class keep their values, unlike
                            ' the paired update done by ReplaceClass column 4.
                            .intRoom = ComboB_ReplaceClass.SelectedIndex
                            If .intRoom <= 0 Then .intRoom = 0
                        End If
                    Catch ex As Exception
                    End Try
                Case 6
                    Try
                        Dim seiret6 As Integer = ComboNen.SelectedIndex  '申請内容
                        If seiret6 <= 0 Then seiret6 = 0
                        If seiret6 >= 0 Then
                            If CStr(ComboNen.Items.Item(seiret6)) <> .strZoku1 Then
                                TesuCNT += 1 : ItteCount += 1 : gintUpdateFlg = 1
                                sItteT(currentIndex)
                                .strZoku1 = CStr(ComboNen.Items.Item(seiret6))
                            End If
                        End If
                    Catch ex As Exception
                    End Try
                Case 7
                    Try
                        TesuCNT += 1 : ItteCount += 1 : gintUpdateFlg = 1
                        sItteT(currentIndex)
                        .strZoku2 = .strZoku2.Replace(Trim(TargetString2), ReplaceString)
                    Catch ex As Exception
                    End Try
                Case 8
                    Try
                        TesuCNT += 1 : ItteCount += 1 : gintUpdateFlg = 1
                        sItteT(currentIndex)
                        .strZoku4 = .strZoku4.Replace(Trim(TargetString2), ReplaceString)
                    Catch ex As Exception
                    End Try
            End Select
        End With
    End Sub

    ''' <summary>
    ''' JUGYO counterpart. Column 1 uses string replacement of the record name. Columns 2 to 5 hand
    ''' the old and new reference index for CRLT(0) to sJchange.
    ''' </summary>
    Private Sub ReplaceJUGYO()
        Dim TargetString2 As String = ChangeTargetString()
        With JUGYO(currentIndex)
            Dim wkString As String = ""
            Select Case currentCol
                Case 1
                    Try
                        TesuCNT += 1 : ItteCount += 1 : gintUpdateFlg = 1
                        sItteJ(currentIndex)
                        .strName = .strName.Replace(Trim(TargetString2), ReplaceString)
                    Catch ex As Exception
                    End Try
                Case 2
                    Try
                        ' sJchange is given a field code (4 teacher, 3 lesson, 1 class, 2 room),
                        ' the current value, and the new value, with 0 when nothing is selected.
                        ' The <= 0 check after it keeps the stored value from going negative.
                        If .CRLT(0).intT <> ComboB_ReplaceTeach.SelectedIndex Then
                            TesuCNT += 1 : ItteCount += 1 : gintUpdateFlg = 1
                            sItteJ(currentIndex)
                            If ComboB_ReplaceTeach.SelectedIndex <= 0 Then
                                ' Any selection of 0 or below is sent as 0, so an empty combo (-1)
                                ' never passes a negative index to sJchange.
                                sJchange(currentIndex, 4, JUGYO(currentIndex).CRLT(0).intT, 0)
                            Else
                                sJchange(currentIndex, 4, JUGYO(currentIndex).CRLT(0).intT, ComboB_ReplaceTeach.SelectedIndex)

                            End If
                            If .CRLT(0).intT <= 0 Then .CRLT(0).intT = 0
                        End If
                    Catch ex As Exception
                    End Try
                Case 3
                    Try
                        If .CRLT(0).intL <> ComboB_ReplaceLesson.SelectedIndex Then
                            TesuCNT += 1 : ItteCount += 1 : gintUpdateFlg = 1
                            sItteJ(currentIndex)
                            If ComboB_ReplaceLesson.SelectedIndex <= 0 Then
                                sJchange(currentIndex, 3, JUGYO(currentIndex).CRLT(0).intL, 0)
                            Else
                                sJchange(currentIndex, 3, JUGYO(currentIndex).CRLT(0).intL, ComboB_ReplaceLesson.SelectedIndex)

                            End If
                            If .CRLT(0).intL <= 0 Then .CRLT(0).intL = 0
                        End If
                    Catch ex As Exception
                    End Try
                Case 4
                    ' The class and room columns are not wrapped in Try, so an exception from
                    ' sJchange here reaches the caller.
                    If .CRLT(0).intC <> ComboB_ReplaceClass.SelectedIndex Then
                        TesuCNT += 1 : ItteCount += 1 : gintUpdateFlg = 1
                        sItteJ(currentIndex)
                        If ComboB_ReplaceClass.SelectedIndex <= 0 Then
                            sJchange(currentIndex, 1, JUGYO(currentIndex).CRLT(0).intC, 0)
                        Else
                            sJchange(currentIndex, 1, JUGYO(currentIndex).CRLT(0).intC, ComboB_ReplaceClass.SelectedIndex)

                        End If
                        If .CRLT(0).intC <= 0 Then .CRLT(0).intC = 0
                    End If
                Case 5
                    If .CRLT(0).intR <> ComboB_ReplaceRoom.SelectedIndex Then
                        TesuCNT += 1 : ItteCount += 1 : gintUpdateFlg = 1
                        sItteJ(currentIndex)
                        If ComboB_ReplaceRoom.SelectedIndex <= 0 Then
                            sJchange(currentIndex, 2, JUGYO(currentIndex).CRLT(0).intR, 0)
                        Else
                            sJchange(currentIndex, 2, JUGYO(currentIndex).CRLT(0).intR, ComboB_ReplaceRoom.SelectedIndex)

                        End If
                        If .CRLT(0).intR <= 0 Then .CRLT(0).intR = 0
                    End If
            End Select
        End With
    End Sub

    ''' <summary>
    ''' Sentaku counterpart. Header columns 1 to 3 and the entry name (column 4) use string
    ''' replacement. Entry columns 5 to 8 go through sSchange with currentCRLT_Ind.
    ''' </summary>
    Private Sub ReplaceSJYUGYO()
        Dim TargetString2 As String = ChangeTargetString()
        ' This call runs before any Sentaku field is read or written, and the paint at the end
        ' runs after all of them.
        frmSJyugyo.Instance.frmSJyugyo_LostFocus(frmSJyugyo.Instance, New EventArgs)
        With Sentaku(currentIndex)
            Dim wkString As String = ""
            Select Case currentCol
                Case 1
                    Try
                        TesuCNT += 1 : ItteCount += 1 : gintUpdateFlg = 1
                        sItteS(currentIndex)
                        .strName = .strName.Replace(Trim(TargetString2), ReplaceString)
                    Catch ex As Exception
                    End Try
                Case 2
                    Try
                        TesuCNT += 1 : ItteCount += 1 : gintUpdateFlg = 1
                        sItteS(currentIndex)
                        Dim wkstring2 As String = .strName1
                        .strName1 = .strName1.Replace(Trim(TargetString2), ReplaceString)
                    Catch ex As Exception
                    End Try
                Case 3
                    Try
                        TesuCNT += 1 : ItteCount += 1 : gintUpdateFlg = 1
                        sItteS(currentIndex)
                        .strName2 = .strName2.Replace(Trim(TargetString2), ReplaceString)
                    Catch ex As Exception
                    End Try
                Case 4
                    Try
                        TesuCNT += 1 : ItteCount += 1 : gintUpdateFlg = 1
                        sItteS(currentIndex)
                        ' Column 4 edits the name of the entry at currentCRLT_Ind, not the
                        ' record's header names.
                        .JName(currentCRLT_Ind) = .JName(currentCRLT_Ind).Replace(Trim(TargetString2), ReplaceString)
                    Catch ex As Exception
                    End Try
                Case 5
                    Try
                        ' sSchange takes the same field codes as sJchange, plus the entry index
                        ' being changed.
                        If .CRLT(currentCRLT_Ind).intT <> ComboB_ReplaceTeach.SelectedIndex Then
                            TesuCNT += 1 : ItteCount += 1 : gintUpdateFlg = 1
                            sItteS(currentIndex)
                            If ComboB_ReplaceTeach.SelectedIndex <= 0 Then
                                ' As in ReplaceJUGYO, no selection is passed as 0, and the entry
                                ' index goes last so only that entry's reference is changed.
                                sSchange(currentIndex, 4, Sentaku(currentIndex).CRLT(currentCRLT_Ind).intT, 0, currentCRLT_Ind)
                            Else
                                sSchange(currentIndex, 4, Sentaku(currentIndex).CRLT(currentCRLT_Ind).intT, ComboB_ReplaceTeach.SelectedIndex, currentCRLT_Ind)
                            End If
                            If .CRLT(currentCRLT_Ind).intT <= 0 Then
                                .CRLT(currentCRLT_Ind).intT = 0
                            End If
                        End If
                    Catch ex As Exception
                    End Try
                Case 6
                    Try
                        If .CRLT(currentCRLT_Ind).intL <> ComboB_ReplaceLesson.SelectedIndex Then
                            TesuCNT += 1 : ItteCount += 1 : gintUpdateFlg = 1
                            sItteS(currentIndex)
                            If ComboB_ReplaceLesson.SelectedIndex <= 0 Then
                                sSchange(currentIndex, 3, Sentaku(currentIndex).CRLT(currentCRLT_Ind).intL, 0, currentCRLT_Ind)
                            Else
                                sSchange(currentIndex, 3, Sentaku(currentIndex).CRLT(currentCRLT_Ind).intL, ComboB_ReplaceLesson.SelectedIndex, currentCRLT_Ind)
                            End If
                            If .CRLT(currentCRLT_Ind).intL <= 0 Then
                                .CRLT(currentCRLT_Ind).intL = 0
                            End If
                        End If
                    Catch ex As Exception
                    End Try
                Case 7
                    If .CRLT(currentCRLT_Ind).intC <> ComboB_ReplaceClass.SelectedIndex Then
                        TesuCNT += 1 : ItteCount += 1 : gintUpdateFlg = 1
                        sItteS(currentIndex)

                        If ComboB_ReplaceClass.SelectedIndex <= 0 Then
                            sSchange(currentIndex, 1, Sentaku(currentIndex).CRLT(currentCRLT_Ind).intC, 0, currentCRLT_Ind)
                        Else
                            sSchange(currentIndex, 1, Sentaku(currentIndex).CRLT(currentCRLT_Ind).intC, ComboB_ReplaceClass.SelectedIndex, currentCRLT_Ind)
                        End If
                        If .CRLT(currentCRLT_Ind).intC <= 0 Then
                            .CRLT(currentCRLT_Ind).intC = 0
                        End If
                    End If
                Case 8
                    If .CRLT(currentCRLT_Ind).intR <> ComboB_ReplaceRoom.SelectedIndex Then
                        TesuCNT += 1 : ItteCount += 1 : gintUpdateFlg = 1
                        sItteS(currentIndex)
                        If ComboB_ReplaceRoom.SelectedIndex <= 0 Then
                            sSchange(currentIndex, 2, Sentaku(currentIndex).CRLT(currentCRLT_Ind).intR, 0, currentCRLT_Ind)
                        Else
                            sSchange(currentIndex, 2, Sentaku(currentIndex).CRLT(currentCRLT_Ind).intR, ComboB_ReplaceRoom.SelectedIndex, currentCRLT_Ind)
                        End If
                        If .CRLT(currentCRLT_Ind).intR <= 0 Then
                            .CRLT(currentCRLT_Ind).intR = 0
                        End If
                    End If
            End Select
        End With
        ' Called after the Select, so the Sentaku display is repainted once whatever column was
        ' changed.
        frmSJyugyo.Instance.frmSJyugyo_Paint(frmSJyugyo.Instance)
    End Sub
    ''' <summary>
    ''' Repeats the test from FindTargetThing for the single field at the current position. With
    ''' operation False it only confirms the match and shows it; with True it also replaces. It
    ''' returns False when the category is now off or the field no longer matches.
    ''' </summary>
    Private Function ReplaceCheckorOperate(ByVal operation As Boolean) As Boolean
        Dim totalcount As Integer = 0
        Dim wkindex As Integer
        Dim wkcol As Integer
        Dim wkCRLT_Ind As Integer
        ' The position is copied into locals once. The Replace routines read currentIndex,
        ' currentCol and currentCRLT_Ind themselves.
        wkcol = currentCol
        wkCRLT_Ind = currentCRLT_Ind
        Select Case currentBlock
            Case 1
                totalcount += 1
                If GINT_HF_TargetFindMeisho > 0 And GINT_HF_TargetFindClass > 0 Then
                    wkindex = currentIndex
                    If wkcol = 1 Then
                        If strcontains(Class_Renamed(wkindex).strName, TargetString) Then
                            ' In every branch the hit is shown before the Replace routine runs, so
                            ' the displayed record is the one being changed.
                            frmShows.ClsShow(CStr(wkindex), wkcol)
                            If operation Then
                                ReplaceClass()
                            End If
                            Return True
                        End If
                    End If
                    If wkcol = 2 Then
                        If strcontains(Class_Renamed(wkindex).strName1, TargetString) Then
                            frmShows.ClsShow(CStr(wkindex), wkcol)
                            If operation Then
                                ReplaceClass()
                            End If
                            Return True
                        End If
                    End If
                    If wkcol = 3 Then
                        If strcontains(Class_Renamed(wkindex).strName2, TargetString) Then
                            frmShows.ClsShow(CStr(wkindex), wkcol)
                            If operation Then
                                ReplaceClass()
                            End If
                            Return True
                        End If
                    End If
                    If wkcol = 4 Then
                        If strcontains(Class_Renamed(wkindex).strZoku3, TargetString) Then
                            frmShows.ClsShow(CStr(wkindex), wkcol)
                            If operation Then
                                ReplaceClass()
                            End If
                            Return True
                        End If
                    End If
                    If wkcol = 5 Then
                        If strcontains(Class_Renamed(wkindex).strZoku1, TargetString) Then
                            frmShows.ClsShow(CStr(wkindex), wkcol)
                            If operation Then
                                ReplaceClass()
                            End If
                            Return True
                        End If
                    End If
                    If wkcol = 6 Then
                        If strcontains(Class_Renamed(wkindex).strZoku2, TargetString) Then
                            frmShows.ClsShow(CStr(wkindex), wkcol)
                            If operation Then
                                ReplaceClass()
                            End If
                            Return True
                        End If
                    End If
                    If wkcol = 7 Then
                        If strcontains(GakkoFLG_from_Int(Class_Renamed(wkindex).intSchool), TargetString) Then
                            frmShows.ClsShow(CStr(wkindex), wkcol)
                            If operation Then
                                ReplaceClass()
                            End If
                            Return True
                        End If
                    End If
                    ' Falling out of the block leads to Return False, so a non-matching column
                    ' does nothing.
                    Exit Select
                End If
            Case 2
                totalcount += 1
                If GINT_HF_TargetFindMeisho > 0 And GINT_HF_TargetFindRoom > 0 Then
                    wkindex = currentIndex
                    If wkcol = 1 Then
                        If strcontains(Room(wkindex).strName, TargetString) Then
                            frmShows.RomShow(CStr(wkindex), wkcol)
                            If operation Then
                                ReplaceRoom()
                            End If
                            Return True
                        End If
                    End If
                    If wkcol = 2 Then
                        If strcontains(Room(wkindex).strName1, TargetString) Then
                            frmShows.RomShow(CStr(wkindex), wkcol)
                            If operation Then
                                ReplaceRoom()
                            End If
                            Return True
                        End If
                    End If
                    If wkcol = 3 Then
                        If strcontains(Room(wkindex).strName2, TargetString) Then
                            frmShows.RomShow(CStr(wkindex), wkcol)
                            If operation Then
                                ReplaceRoom()
                            End If
                            Return True
                        End If
                    End If
                    If wkcol = 4 Then
                        If strcontains(Room(wkindex).intLEN.ToString(), TargetString) Then
                            frmShows.RomShow(CStr(wkindex), wkcol)
                            If operation Then
                                ReplaceRoom()
                            End If
                            Return True
                        End If
                    End If
                    If wkcol = 5 Then
                        If strcontains(Room(wkindex).strZoku3, TargetString) Then
                            frmShows.RomShow(CStr(wkindex), wkcol)
                            If operation Then
                                ReplaceRoom()
                            End If
                            Return True
                        End If
                    End If
                    If wkcol = 6 Then
                        If strcontains(Room(wkindex).strZoku1, TargetString) Then
                            frmShows.RomShow(CStr(wkindex), wkcol)
                            If operation Then
                                ReplaceRoom()
                            End If
                            Return True
                        End If
                    End If
                    If wkcol = 7 Then
                        If strcontains(Room(wkindex).strZoku2, TargetString) Then
                            frmShows.RomShow(CStr(wkindex), wkcol)
                            If operation Then
                                ReplaceRoom()
                            End If
                            Return True
                        End If
                    End If
                    Exit Select
                End If
            Case 3
                totalcount += 1
                If GINT_HF_TargetFindMeisho > 0 And GINT_HF_TargetFindLesson > 0 Then
                    wkindex = currentIndex
                    If wkcol = 1 Then
                        If strcontains(Lesson(wkindex).strName, TargetString) Then
                            ' Lesson and teacher hits are shown with column 0 here, while
                            ' FindTargetThing passes the column for the same fields.
                            frmShows.LsnShow(CStr(wkindex), 0)
                            If operation Then
                                ReplaceLesson()
                            End If
                            Return True
                        End If
                    End If
                    If wkcol = 2 Then
                        If strcontains(Lesson(wkindex).strName1, TargetString) Then
                            frmShows.LsnShow(CStr(wkindex), 0)
                            If operation Then
                                ReplaceLesson()
                            End If
                            Return True
                        End If
                    End If
                    If wkcol = 3 Then
                        If strcontains(Lesson(wkindex).strName2, TargetString) Then
                            frmShows.LsnShow(CStr(wkindex), 0)
                            If operation Then
                                ReplaceLesson()
                            End If
                            Return True
                        End If
                    End If
                    If wkcol = 4 Then
                        If strcontains_FindIndexAndString(Lesson(wkindex).intRoom, 2, TargetString) = -1 Then
                            frmShows.LsnShow(CStr(wkindex), 0)
                            If operation Then
                                ReplaceLesson()
                            End If
                            Return True
                        End If
                    End If
                    If wkcol = 5 Then
                        If strcontains(Lesson(wkindex).strZoku2, TargetString) Then
                            frmShows.LsnShow(CStr(wkindex), 0)
                            If operation Then
                                ReplaceLesson()
                            End If
                            Return True
                        End If
                    End If
                    If wkcol = 6 Then
                        If strcontains(Lesson(wkindex).strZoku1, TargetString) Then
                            frmShows.LsnShow(CStr(wkindex), 0)
                            If operation Then
                                ReplaceLesson()
                            End If
                            Return True
                        End If
                    End If
                    If wkcol = 7 Then
                        If strcontains(Trim(GakkoFLG_from_Int(Lesson(wkindex).intSchool)), TargetString) Then
                            frmShows.LsnShow(CStr(wkindex), 0)
                            If operation Then
                                ReplaceLesson()
                            End If
                            Return True
                        End If
                    End If
                    Exit Select
                End If
            Case 4
                totalcount += 1
                If GINT_HF_TargetFindMeisho > 0 And GINT_HF_TargetFindTeach > 0 Then
                    wkindex = currentIndex
                    If wkcol = 1 Then
                        If strcontains(Teach(wkindex).strName, TargetString) Then
                            frmShows.TeaShow(CStr(wkindex), 0)
                            If operation Then
                                ReplaceTeach()
                            End If
                            Return True
                        End If
                    End If
                    If wkcol = 2 Then
                        If strcontains(Teach(wkindex).strName1, TargetString) Then
                            frmShows.TeaShow(CStr(wkindex), 0)
                            If operation Then
                                ReplaceTeach()
                            End If
                            Return True
                        End If
                    End If
                    If wkcol = 3 Then
                        If strcontains(Teach(wkindex).strName2, TargetString) Then
                            frmShows.TeaShow(CStr(wkindex), 0)
                            If operation Then
                                ReplaceTeach()
                            End If
                            Return True
                        End If
                    End If
                    If wkcol = 4 Then
                        If strcontains(Teach(wkindex).strZoku6, TargetString) Then
                            frmShows.TeaShow(CStr(wkindex), 0)
                            If operation Then
                                ReplaceTeach()
                            End If
                            Return True
                        End If
                    End If
                    If wkcol = 5 Then
                        If strcontains_FindIndexAndString(Teach(wkindex).intRoom, 1, TargetString) = -1 Then
                            frmShows.TeaShow(CStr(wkindex), 0)
                            If operation Then
                                ReplaceTeach()
                            End If
                            Return True
                        End If
                    End If
                    If wkcol = 6 Then
                        If strcontains(Teach(wkindex).strZoku1, TargetString) Then
                            frmShows.TeaShow(CStr(wkindex), 0)
                            If operation Then
                                ReplaceTeach()
                            End If
                            Return True
                        End If
                    End If
                    If wkcol = 7 Then
                        If strcontains(Teach(wkindex).strZoku2, TargetString) Then
                            frmShows.TeaShow(CStr(wkindex), 0)
                            If operation Then
                                ReplaceTeach()
                            End If
                            Return True
                        End If
                    End If
                    If wkcol = 8 Then
                        If strcontains(Teach(wkindex).strZoku4, TargetString) Then
                            frmShows.TeaShow(CStr(wkindex), 0)
                            If operation Then
                                ReplaceTeach()
                            End If
                            Return True
                        End If
                    End If
                    Exit Select
                End If
            Case 5
                totalcount += 1
                If GINT_HF_TargetFindJUGYO > 0 Then
                    wkindex = currentIndex
                    If wkcol = 1 Then
                        If GINT_HF_TargetFindJID > 0 Then
                            If strcontains(JUGYO(wkindex).strName, TargetString) Then
                                Try
                                    frmShows.JUGYO_Show(wkindex, wkcol)
                                    If operation Then
                                        ReplaceJUGYO()
                                    End If
                                    Return True
                                Catch ex As Exception
                                    ' An exception from the display or from ReplaceJUGYO still
                                    ' returns True, so Replace clears ReplaceFound even if the
                                    ' change did not complete. The Sentaku branches below behave
                                    ' the same way.
                                    Return True
                                End Try
                            End If
                        End If
                    End If
                    If wkcol = 2 Then
                        If GINT_HF_TargetFindTeach > 0 AndAlso strcontains(Teach(JUGYO(wkindex).CRLT(0).intT).strName, TargetString) Then
                            Try
                                frmShows.JUGYO_Show(wkindex, wkcol)
                                If operation Then
                                    ReplaceJUGYO()
                                End If
                                Return True
                            Catch ex As Exception
                                Return True
                            End Try
                        End If
                    End If
                    If wkcol = 3 Then
                        If GINT_HF_TargetFindLesson > 0 AndAlso strcontains(Lesson(JUGYO(wkindex).CRLT(0).intL).strName, TargetString) Then
                            Try
                                frmShows.JUGYO_Show(wkindex, wkcol)
                                If operation Then
                                    ReplaceJUGYO()
                                End If
                                Return True
                            Catch ex As Exception
                                Return True
                            End Try
                        End If
                    End If
                    If wkcol = 4 Then
                        If GINT_HF_TargetFindClass > 0 AndAlso strcontains(Class_Renamed(JUGYO(wkindex).CRLT(0).intC).strName, TargetString) Then
                            Try
                                frmShows.JUGYO_Show(wkindex, wkcol)
                                If operation Then
                                    ReplaceJUGYO()
                                End If
                                Return True
                            Catch ex As Exception
                                Return True
                            End Try
                        End If
                    End If
                    If wkcol = 5 Then
                        If GINT_HF_TargetFindRoom > 0 AndAlso strcontains(Room(JUGYO(wkindex).CRLT(0).intR).strName, TargetString) Then
                            Try
                                frmShows.JUGYO_Show(wkindex, wkcol)
                                If operation Then
                                    ReplaceJUGYO()
                                End If
                                Return True
                            Catch ex As Exception
                                Return True
                            End Try
                        End If
                    End If
                    Exit Select
                End If
            Case 6
                totalcount += 1
                If GINT_HF_TargetFindSENTAKU > 0 Then
                    wkindex = currentIndex
                    wkCRLT_Ind = currentCRLT_Ind
                    If wkcol = 1 Then
                        If GINT_HF_TargetFindJID > 0 AndAlso strcontains(Sentaku(wkindex).strName, TargetString) Then
                            Try
                                frmShows.SJyugyo_Show(wkindex, 0, 0, wkcol)
                                If operation Then
                                    ReplaceSJYUGYO()
                                End If
                                Return True
                            Catch ex As Exception
                                Return True
                            End Try
                        End If
                    End If
                    If wkcol = 2 Then
                        If GINT_HF_TargetFindJID > 0 AndAlso strcontains(Sentaku(wkindex).strName1, TargetString) Then
                            Try
                                frmShows.SJyugyo_Show(wkindex, 0, 0, wkcol)
                                If operation Then
                                    ReplaceSJYUGYO()
                                End If
                                Return True
                            Catch ex As Exception
                                Return True
                            End Try
                        End If
                    End If
                    If wkcol = 3 Then
                        If GINT_HF_TargetFindJID > 0 AndAlso strcontains(Sentaku(wkindex).strName2, TargetString) Then
                            Try
                                frmShows.SJyugyo_Show(wkindex, 0, 0, wkcol)
                                If operation Then
                                    ReplaceSJYUGYO()
                                End If
                                Return True
                            Catch ex As Exception
                                Return True
                            End Try
                        End If
                    End If
                    If wkcol = 4 Then
                        If GINT_HF_TargetFindJID > 0 AndAlso strcontains(Sentaku(wkindex).JName(wkCRLT_Ind), TargetString) Then
                            Try
                                frmShows.SJyugyo_Show(wkindex, wkCRLT_Ind, wkcol - 3, 0)

                                If operation Then
                                    ReplaceSJYUGYO()
                                End If
                                Return True
                            Catch ex As Exception
                                Return True
                            End Try
                        End If
                    End If
                    If wkcol = 5 Then
                        If GINT_HF_TargetFindTeach > 0 AndAlso strcontains(Teach(Sentaku(wkindex).CRLT(wkCRLT_Ind).intT).strName, TargetString) Then
                            Try
                                frmShows.SJyugyo_Show(wkindex, wkCRLT_Ind, wkcol - 3, 0)

                                If operation Then
                                    ReplaceSJYUGYO()
                                End If
                                Return True
                            Catch ex As Exception
                                Return True
                            End Try
                        End If
                    End If
                    If wkcol = 6 Then
                        If GINT_HF_TargetFindLesson > 0 AndAlso strcontains(Lesson(Sentaku(wkindex).CRLT(wkCRLT_Ind).intL).strName, TargetString) Then
                            Try
                                frmShows.SJyugyo_Show(wkindex, wkCRLT_Ind, wkcol - 3, 0)

                                If operation Then
                                    ReplaceSJYUGYO()
                                End If
                                Return True
                            Catch ex As Exception
                                Return True
                            End Try
                        End If
                    End If
                    If wkcol = 7 Then
                        If GINT_HF_TargetFindClass > 0 AndAlso strcontains(Class_Renamed(Sentaku(wkindex).CRLT(wkCRLT_Ind).intC).strName, TargetString) Then
                            Try
                                frmShows.SJyugyo_Show(wkindex, wkCRLT_Ind, wkcol - 3, 0)
                                If operation Then
                                    ReplaceSJYUGYO()
                                End If
                                Return True
                            Catch ex As Exception
                                Return True
                            End Try
                        End If
                    End If
                    If wkcol = 8 Then
                        If GINT_HF_TargetFindRoom > 0 AndAlso strcontains(Room(Sentaku(wkindex).CRLT(wkCRLT_Ind).intR).strName, TargetString) Then
                            Try
                                frmShows.SJyugyo_Show(wkindex, wkCRLT_Ind, wkcol - 3, 0)
                                If operation Then
                                    ReplaceSJYUGYO()
                                End If
                                Return True
                            Catch ex As Exception
                                Return True
                            End Try
                        End If
                    End If
                    Exit Select
                End If
        End Select
        ' Reached when the block's category is switched off, the column has no test, or the field
        ' no longer contains the search text.
        Return False
    End Function
    Private Sub Button_ReplaceNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_ReplaceNext.Click
        ' The first press on the replace tab only finds, so the user sees the target before
        ' anything changes. Later presses replace.
        If firstreplace Then
            FindNext()
            firstreplace = False
        Else
            ' Replace itself searches on after applying a change, so each later press both applies
            ' the pending hit and moves to the next one.
            Replace()
            Me.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' Text that does not exactly match an item (SelectedIndex &lt; 0) resolves to the first item
    ''' containing it, with the same width, case and kana variants. If nothing matches, the user is
    ''' told and the text is cleared.
    ''' </summary>
    Private Sub ComboB_ReplaceClass_Leave(sender As Object, e As EventArgs) Handles ComboB_ReplaceClass.Leave
        Dim flgfind As Boolean = False
        Dim wkobj As Object
        ' SelectedIndex below 0 means the typed text is not an item. Requiring non-empty text
        ' keeps an empty box from matching every item through strcontains.
        If ComboB_ReplaceClass.SelectedIndex < 0 _
                AndAlso ComboB_ReplaceClass.Text <> "" _
                AndAlso Not ComboB_ReplaceClass.Items Is Nothing _
                AndAlso ComboB_ReplaceClass.Items.Count > 0 Then
            flgfind = True
            For Each wkobj In ComboB_ReplaceClass.Items
                If strcontains(CStr(wkobj), ComboB_ReplaceClass.Text) Then
                    ' IndexOf returns the first equal item, which is this one unless an equal
                    ' string appears earlier in the list.
                    ComboB_ReplaceClass.SelectedIndex = ComboB_ReplaceClass.Items.IndexOf(wkobj)
                    Exit Sub
                End If
            Next
        End If
        If flgfind Then
            MessageBox.Show(mdi2020.Instance, "置き換え対象の文字列が見つかりませんでした。", "置換")
            ' Clearing the text leaves SelectedIndex at -1, which the Replace routines turn into
            ' 0.
            ComboB_ReplaceClass.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Same resolution as the class combo's Leave handler, for the lesson combo.
    ''' </summary>
    Private Sub ComboB_ReplaceLesson_Leave(sender As Object, e As EventArgs) Handles ComboB_ReplaceLesson.Leave
        Dim flgfind As Boolean = False
        Dim wkobj As Object
        If ComboB_ReplaceLesson.SelectedIndex < 0 _
                AndAlso ComboB_ReplaceLesson.Text <> "" _
                AndAlso Not ComboB_ReplaceLesson.Items Is Nothing _
                AndAlso ComboB_ReplaceLesson.Items.Count > 0 Then
            flgfind = True
            For Each wkobj In ComboB_ReplaceLesson.Items
                If strcontains(CStr(wkobj), ComboB_ReplaceLesson.Text) Then
                    ComboB_ReplaceLesson.SelectedIndex = ComboB_ReplaceLesson.Items.IndexOf(wkobj)
                    Exit Sub
                End If
            Next
        End If
        If flgfind Then
            MessageBox.Show(mdi2020.Instance, "置き換え対象の文字列が見つかりませんでした。", "置換")
            ComboB_ReplaceLesson.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Same resolution as the class combo's Leave handler, for the room combo.
    ''' </summary>
    Private Sub ComboB_ReplaceRoom_Leave(sender As Object, e As EventArgs) Handles ComboB_ReplaceRoom.Leave
        Dim flgfind As Boolean = False
        Dim wkobj As Object
        If ComboB_ReplaceRoom.SelectedIndex < 0 _
                AndAlso ComboB_ReplaceRoom.Text <> "" _
                AndAlso Not ComboB_ReplaceRoom.Items Is Nothing _
                AndAlso ComboB_ReplaceRoom.Items.Count > 0 Then
            flgfind = True
            For Each wkobj In ComboB_ReplaceRoom.Items
                If strcontains(CStr(wkobj), ComboB_ReplaceRoom.Text) Then
                    ComboB_ReplaceRoom.SelectedIndex = ComboB_ReplaceRoom.Items.IndexOf(wkobj)
                    Exit Sub
                End If
            Next
        End If
        If flgfind Then
            MessageBox.Show(mdi2020.Instance, "置き換え対象の文字列が見つかりませんでした。", "置換")
            ComboB_ReplaceRoom.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Same resolution as the class combo's Leave handler, for the teacher combo.
    ''' </summary>
    Private Sub ComboB_ReplaceTeach_Leave(sender As Object, e As EventArgs) Handles ComboB_ReplaceTeach.Leave
        Dim flgfind As Boolean = False
        Dim wkobj As Object
        If ComboB_ReplaceTeach.SelectedIndex < 0 _
                AndAlso ComboB_ReplaceTeach.Text <> "" _
                AndAlso Not ComboB_ReplaceTeach.Items Is Nothing _
                AndAlso ComboB_ReplaceTeach.Items.Count > 0 Then
            flgfind = True
            For Each wkobj In ComboB_ReplaceTeach.Items
                If strcontains(CStr(wkobj), ComboB_ReplaceTeach.Text) Then
                    ComboB_ReplaceTeach.SelectedIndex = ComboB_ReplaceTeach.Items.IndexOf(wkobj)
                    Exit Sub
                End If
            Next
        End If
        If flgfind Then
            MessageBox.Show(mdi2020.Instance, "置き換え対象の文字列が見つかりませんでした。", "置換")
            ComboB_ReplaceTeach.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Same resolution as the class combo's Leave handler, for ComboNen.
    ''' </summary>
    Private Sub ComboNen_Leave(sender As Object, e As EventArgs) Handles ComboNen.Leave
        Dim flgfind As Boolean = False
        Dim wkobj As Object
        If ComboNen.SelectedIndex < 0 _
                AndAlso ComboNen.Text <> "" _
                AndAlso Not ComboNen.Items Is Nothing _
                AndAlso ComboNen.Items.Count > 0 Then
            flgfind = True
            For Each wkobj In ComboNen.Items
                If strcontains(CStr(wkobj), ComboNen.Text) Then
                    ComboNen.SelectedIndex = ComboNen.Items.IndexOf(wkobj)
                    Exit Sub
                End If
            Next
        End If
        If flgfind Then
            MessageBox.Show(mdi2020.Instance, "置き換え対象の文字列が見つかりませんでした。", "置換")
            ComboNen.Text = ""

        End If
    End Sub
    ''' <summary>
    ''' When a combo appears with no text, the first item containing ReplaceString is preselected.
    ''' sender is late-bound, so this one handler serves all five combos.
    ''' </summary>
    Private Sub ComboB_VisibleChanged(sender As Object, e As EventArgs) Handles ComboB_ReplaceTeach.VisibleChanged, ComboB_ReplaceRoom.VisibleChanged, ComboB_ReplaceLesson.VisibleChanged, ComboB_ReplaceClass.VisibleChanged, ComboNen.VisibleChanged
        ' sender is an Object, so Visible, Text, Items and SelectedIndex are resolved at run time,
        ' which needs Option Strict Off. The event also fires on hiding, and the Visible test
        ' makes that case do nothing.
        If sender.Visible = True AndAlso sender.Text = "" AndAlso ReplaceString <> "" Then
            For Each wkobj As Object In sender.Items
                ' Each item is tested for containing ReplaceString. For example, with
                ' ReplaceString "2", the first item whose text contains 2 is selected.
                If strcontains(wkobj, ReplaceString) Then
                    sender.SelectedIndex = sender.Items.IndexOf(wkobj)
                    Exit For
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' The window position is saved on every close, including closes through ButtonCancel, before
    ''' the form is disposed.
    ''' </summary>
    Private Sub FrmCtrl_FH_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        ' The position is saved multiplied by the ratio so Load's division restores it.
        SaveSetting("ideaAI2026T", "CTRLHF", "ATOP", CStr(CInt(Me.Top * GSngSysFntHRatio)))
        SaveSetting("ideaAI2026T", "CTRLHF", "ALEFT", CStr(CInt(Me.Left * GSngSysFntHRatio)))

    End Sub
End Class
