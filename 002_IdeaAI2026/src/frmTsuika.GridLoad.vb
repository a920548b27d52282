' Moves data both ways between the in-memory tables (Class_Renamed, Room, Lesson, Teach, each
' counted by its gint* total and used from index 1) and the four grids on the tabbed form. The
' load routines copy entry i into grid row i-1. RoomADD and ClassADD rebuild the Room and class
' tables from the grid rows, resize InRoom2020/InClass2020 to match, and report through a ByRef
' flag whether the result differs. frmtsuika_Paint clears everything, seeds TTan and LRoom with a
' full-width-space item at index 0, then loads the class grid before the teacher grid, because
' teacher rows look up TTan items that DGVclassLoad adds.
Partial Public Class frmTsuika
    Inherits Form



    ''' <summary>
    ''' Rebuilds Room and gintRoom from DGVroom. After fileinout.subRoomGetPP handles a row, the
    ''' row's extra settings are written to Room(gintRoom). Replace comes back True when the room
    ''' count changed; otherwise it takes the flag passed to RoomValidation.
    ''' </summary>
    Private Sub RoomADD(ByRef Replace As Boolean)
        Dim intPP, i As Integer
        Dim boolRoomDEL As Boolean = False
        Dim intRooms As Integer = gintRoom
        ' sItteR runs only for a non-Sinki form and before the arrays are wiped, so it still sees
        ' the old Room contents.
        If Not Sinki Then
            sItteR(0)
        End If
        ' Everything is cleared and the count reset, and slot 0 gets a fresh blank entry; real
        ' rooms start at index 1, as the load loops expect.
        Array.Clear(InRoom2020, 0, InRoom2020.Length)
        Array.Clear(Room, 0, Room.Length)
        gintRoom = 0
        Room(0) = New tblClass(True)
        For Each rw As DataGridViewRow In DGVroom.Rows
            ' The row text is padded or cut to exactly 8 comma-separated fields, and Nothing joins
            ' as an empty string. For example, "A,B" becomes "A,B,,,,,,".
            Dim DGVRow As String = FandS.DGVSTRconvRow(rw)
            Dim DGVRows() As String = DGVRow.Split(","c)
            ReDim Preserve DGVRows(7)
            DGVRow = ""
            Array.ForEach(DGVRows, Sub(wkinside) DGVRow &= "," & wkinside)
            DGVRow = DGVRow.Remove(0, 1)
            ' A row whose eight fields are all empty (seven commas) is skipped, such as the extra
            ' empty row the load routines leave at the end.
            If DGVRow = ",,,,,,," Then Continue For
            fileinout.subRoomGetPP(DGVRow, rw.Tag)
            ' Cell 8 text becomes a code: empty or Nothing gives 0, the two "オフ" choices give -1
            ' and -2, and the two "オン" choices give 1 and 2. Any other text leaves the field as it
            ' was. DGVroomLoad maps the codes back to the same text.
            Select Case rw.Cells(8).Value

                Case "", Nothing
                    Room(gintRoom).intRNoGakunenTime = 0
                Case "オフ-違う"
                    Room(gintRoom).intRNoGakunenTime = -1
                Case "オフ-同じ"
                    Room(gintRoom).intRNoGakunenTime = -2
                Case "オン-違う"
                    Room(gintRoom).intRNoGakunenTime = 1
                Case "オン-同じ"
                    Room(gintRoom).intRNoGakunenTime = 2
            End Select
            ' A checked box stores 1; an unchecked or empty cell stores 0.
            If rw.Cells(9).Value = True Then
                Room(gintRoom).intNoGakunenRenzoku = 1
            Else
                Room(gintRoom).intNoGakunenRenzoku = 0
            End If
            Select Case rw.Cells(10).Value

                Case "", Nothing
                    Room(gintRoom).intRNoGakkouTime = 0
                Case "オフ-違う"
                    Room(gintRoom).intRNoGakkouTime = -1
                Case "オフ-同じ"
                    Room(gintRoom).intRNoGakkouTime = -2
                Case "オン-違う"
                    Room(gintRoom).intRNoGakkouTime = 1
                Case "オン-同じ"
                    Room(gintRoom).intRNoGakkouTime = 2
            End Select
            If rw.Cells(11).Value = True Then
                Room(gintRoom).intNoGakkouRenzoku = 1
            Else
                Room(gintRoom).intNoGakkouRenzoku = 0
            End If
        Next
        ' The array gets gintRoom+2 slots, indices 0 to gintRoom+1. For example, 3 rooms give 5
        ' slots.
        ReDim Preserve InRoom2020(gintRoom + 1)

        ' Refills every slot left empty by the clear or added by the resize, so no slot keeps a
        ' Nothing DDHH.
        For i = 0 To InRoom2020.Length - 1
            If InRoom2020(i).DDHH Is Nothing Then
                InRoom2020(i) = New TblIN2020(True)
            End If
        Next
        RoomValidation(boolRoomDEL)
        GC.Collect()
        ' With 5 rooms before and 4 after, Replace is True whatever validation found. With 5 and
        ' 5, Replace is boolRoomDEL.
        Replace = If(gintRoom = intRooms, boolRoomDEL, True)


    End Sub

    ''' <summary>
    ''' Does for classes what RoomADD does for rooms, using five fields per row. There is no
    ''' validation step, so Replace depends only on whether gintClass changed from its starting
    ''' value.
    ''' </summary>
    Private Sub ClassADD(ByRef Replace As Boolean)
        Dim i, intPP As Integer
        Dim wksg As Integer = gintClass
        ' sItteC runs only for a non-Sinki form and before the class arrays are wiped.
        If Not Sinki Then
            sItteC(0)
        End If
        Array.Clear(InClass2020, 0, InClass2020.Length)
        Array.Clear(InClass2020, 0, InClass2020.Length)
        Array.Clear(Class_Renamed, 0, Class_Renamed.Length)
        gintClass = 0
        Class_Renamed(0) = New tblClass(True)
        For Each rw As DataGridViewRow In DGVclass.Rows
            Dim DGVRow As String = FandS.DGVSTRconvRow(rw)
            Dim DGVRows() As String = DGVRow.Split(","c)
            ' Rows are forced to five fields, so a fully empty row joins to four commas and is
            ' passed over.
            ReDim Preserve DGVRows(4)
            DGVRow = ""
            Array.ForEach(DGVRows, Sub(wkinside) DGVRow &= "," & wkinside)
            DGVRow = DGVRow.Remove(0, 1)
            If Not DGVRow = ",,,," Then
                ' The row Tag is passed only for a non-Sinki form; a Sinki form passes Nothing.
                If Not Sinki Then
                    subClassGetPP(DGVRow, 0, rw.Tag)
                Else
                    subClassGetPP(DGVRow, 0, Nothing)
                End If

                ' Cell 5 sets intSpecialP to 1 on the entry just filled; an unchecked box writes
                ' nothing here.
                If rw.Cells(5).Value = True Then
                    Class_Renamed(gintClass).intSpecialP = 1
                End If
            End If
        Next
        ' The array is sized to gintClass+2 slots, and any empty slot is refilled with a new
        ' TblIN2020, as in RoomADD.
        ReDim Preserve InClass2020(gintClass + 1)
        For i = 0 To (InClass2020.Length - 1)
            If InClass2020(i).DDHH Is Nothing Then
                InClass2020(i) = New TblIN2020(True)
            End If
        Next

        GC.Collect()
        Replace = If(gintClass = wksg, False, True)
    End Sub

    ''' <summary>
    ''' Asks for confirmation, where only Yes continues, and then deletes every row of the current
    ''' tab's grid only. Tab indices 0 to 3 are class, room, lesson and teacher. For the class and
    ''' room grids, DGVComboCheck is then run again against TTan or LRoom.
    ''' </summary>
    Private Sub BtnAllClear_Click(sender As Object, e As EventArgs) Handles BtnAllClear.Click
        If MessageBox.Show(mdi2020.Instance, "編集中の内容は破棄され、元に戻せません。続行しますか？", "確認", MessageBoxButtons.YesNoCancel) = System.Windows.Forms.DialogResult.Yes Then

            Select Case setTabs.SelectedIndex

                Case 0
                    DGVclass.SelectAll()
                    FandS.DGV_DeleteAll(DGVclass)
                    DGVComboCheck(TTan, 1, DGVclass)
                Case 1
                    DGVroom.SelectAll()
                    FandS.DGV_DeleteAll(DGVroom)
                    DGVComboCheck(LRoom, 1, DGVroom)
                Case 2
                    DGVLesson.SelectAll()
                    FandS.DGV_DeleteAll(DGVLesson)
                Case 3
                    DGVteach.SelectAll()
                    FandS.DGV_DeleteAll(DGVteach)


            End Select

        End If
    End Sub


    ''' <summary>
    ''' Discards grid edits by reloading from the in-memory tables: only the current tab when
    ''' ChkCurrent is checked, otherwise every grid through frmtsuika_Paint.
    ''' </summary>
    Private Sub BtnReLoad_Click(sender As Object, e As EventArgs) Handles BtnReLoad.Click
        If MessageBox.Show(mdi2020.Instance, "編集中の内容は破棄され、元に戻せません。続行しますか？", "確認", MessageBoxButtons.YesNoCancel) = System.Windows.Forms.DialogResult.Yes Then

            Me.SuspendLayout()
            If ChkCurrent.Checked Then
                Select Case setTabs.SelectedIndex

                    Case 0
                        ' The grid shrinks to one row, and the class list is reset to its single
                        ' index-0 item before DGVclassLoad appends the class names.
                        DGVclass.RowCount = 1
                        TTan.Items.Clear()
                        TTan.Items.Add("　")
                        DGVclassLoad()
                    Case 1
                        DGVroom.RowCount = 1
                        LRoom.Items.Clear()
                        LRoom.Items.Add("　")
                        DGVroomLoad()
                    Case 2
                        DGVLesson.RowCount = 1
                        DGVlessonLoad()
                    ' Reloading only the teacher tab keeps the current TTan items, so its class
                    ' column uses whatever class names are already listed.
                    Case 3
                        DGVteach.RowCount = 1
                        DGVteachLoad()
                End Select
            Else
                frmtsuika_Paint()
            End If
            Me.ResumeLayout(True)
        End If
    End Sub

    ''' <summary>
    ''' The checkbox caption follows the selected tab's text, and focus moves to the first control
    ''' on that page if it has one.
    ''' </summary>
    Private Sub setTabs_Selected(sender As Object, e As TabControlEventArgs) Handles setTabs.Selected
        ChkCurrent.Text = e.TabPage.Text & "のタブのみ適用する"
        PanelAutoSet()
        If e.TabPage.Controls.Count > 0 Then e.TabPage.Controls(0).Select()

    End Sub

    ''' <summary>
    ''' Draws each tab itself: the selected tab gets white text on dark cyan, and the others get
    ''' black text on the system control color.
    ''' </summary>
    Private Sub setTabs_DrawItem(sender As Object, e As DrawItemEventArgs) Handles setTabs.DrawItem

        Dim g As Graphics = e.Graphics
        Dim bs, bb As Brush
        If e.State = DrawItemState.Selected Then
            '選択されているタブのTextとBackcolorを指定する
            bs = Brushes.White
            bb = Brushes.DarkCyan
        Else
            '選択されていないタブのTextとBackcolorを指定する
            bs = Brushes.Black
            bb = SystemBrushes.Control
        End If

        '背景を描く
        g.FillRectangle(bb, e.Bounds)
        '文字列を描く
        g.DrawString(setTabs.TabPages(e.Index).Text, setTabs.TabPages(e.Index).Font, bs, New RectangleF(New Point(CInt((e.Bounds.X + e.Bounds.Width / 2) - (setTabs.TabPages(e.Index).Font.SizeInPoints / GSngSysFntHRatio * 1.7F)), CInt((e.Bounds.Y + e.Bounds.Height / 2) - (setTabs.TabPages(e.Index).Font.SizeInPoints / GSngSysFntHRatio / ((-(CType(e.State = DrawItemState.Selected, Integer)) * 1.6F) + (-(CType(Not e.State = DrawItemState.Selected, Integer)) * 2.0F))))), e.Bounds.Size))

    End Sub

    ''' <summary>
    ''' Fills DGVclass from Class_Renamed(1..gintClass), leaving one extra empty row, and appends
    ''' the class names to TTan. SFin is False while the cells are filled and True again afterwards.
    ''' </summary>
    Private Sub DGVclassLoad()
        Me.DGVclass.SuspendLayout()
        Me.DGVteach.SuspendLayout()
        Dim i As Integer
        Me.DGVclass.RowCount = gintClass + 1
        SFin = False

        For i = 1 To gintClass
            Me.DGVclass.Rows(i - 1).Cells(0).Value = Class_Renamed(i).strZoku2
            Me.DGVclass.Rows(i - 1).Cells(1).Value = Trim(Class_Renamed(i).strName)
            Me.DGVclass.Rows(i - 1).Cells(2).Value = Trim(Class_Renamed(i).strName1)
            Me.DGVclass.Rows(i - 1).Cells(3).Value = Trim(Class_Renamed(i).strName2)
            ' The group cell is set only when the trimmed value is one of the cGaku items; any
            ' other value leaves the cell empty.
            If cGaku.Items.Contains(Trim(Class_Renamed(i).strZoku1)) Then Me.DGVclass.Rows(i - 1).Cells(4).Value = Trim(Class_Renamed(i).strZoku1)

            Me.DGVclass.Rows(i - 1).Cells(5).Value = Class_Renamed(i).intSpecialP > 0
            ' For a non-Sinki form, each row keeps a Clones copy in its Tag, gets tooltips and is
            ' coloured with datacontainsColor.
            If Not Sinki Then
                Me.DGVclass.Rows(i - 1).Tag = Class_Renamed(i).Clones
                FandS.DGVRowCellsSetTipText(Me.DGVclass.Rows(i - 1), TipText_ColorKin)
                Me.DGVclass.Rows(i - 1).DefaultCellStyle.BackColor = datacontainsColor
            End If
        Next
        ' Copies gintClass names starting from index 1 and turns empty names into a single space.
        ' Because callers first add the index-0 item, class i ends up at TTan index i, which
        ' DGVteachLoad relies on. Zero classes give an empty array and add nothing.
        Dim TgTeacher(gintClass - 1) As String
        Array.Copy(Array.ConvertAll(Class_Renamed, Function(wkinside) If(wkinside.strName = "", " ", wkinside.strName)), 1, TgTeacher, 0, gintClass)
        Me.TTan.Items.AddRange(TgTeacher)
        SFin = True
        ' With no classes, the grid is given two empty rows instead of one.
        If gintClass = 0 Then
            Me.DGVclass.RowCount = 2
        End If
        DGVComboCheck(TTan, 1, DGVclass)
        Me.DGVteach.ResumeLayout()
        Me.DGVclass.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Fills DGVroom from Room(1..gintRoom) the same way DGVclassLoad fills DGVclass. Inserting
    ''' each name at index i puts room i at LRoom index i after the index-0 item the callers add.
    ''' </summary>
    Private Sub DGVroomLoad()
        Dim i As Integer
        Me.DGVroom.SuspendLayout()

        Me.DGVroom.RowCount = gintRoom + 1
        SFin = False

        For i = 1 To gintRoom
            Me.DGVroom.Rows(i - 1).Cells(0).Value = Room(i).strZoku2
            Me.DGVroom.Rows(i - 1).Cells(1).Value = Trim(Room(i).strName)
            Me.DGVroom.Rows(i - 1).Cells(2).Value = Trim(Room(i).strName1)
            Me.DGVroom.Rows(i - 1).Cells(3).Value = Trim(Room(i).strName2)
            If rGaku.Items.Contains(Trim(Room(i).strZoku1)) Then Me.DGVroom.Rows(i - 1).Cells(4).Value = Trim(Room(i).strZoku1)
            Me.DGVroom.Rows(i - 1).Cells(5).Value = Room(i).intLEN
            Me.DGVroom.Rows(i - 1).Cells(7).Value = Room(i).strZoku3
            Me.LRoom.Items.Insert(i, Room(i).strName)
            If Not Sinki Then
                Me.DGVroom.Rows(i - 1).Tag = Room(i).Clones
                FandS.DGVRowCellsSetTipText(Me.DGVroom.Rows(i - 1), TipText_ColorKin)
                Me.DGVroom.Rows(i - 1).DefaultCellStyle.BackColor = datacontainsColor
            End If

            ' This is the reverse of the cell 8 and cell 10 mapping in RoomADD. Codes outside -2
            ' to 2 leave the cell untouched.
            Select Case Room(i).intRNoGakunenTime

                Case 0
                    Me.DGVroom.Rows(i - 1).Cells(8).Value = ""
                Case -1
                    Me.DGVroom.Rows(i - 1).Cells(8).Value = "オフ-違う"
                Case -2
                    Me.DGVroom.Rows(i - 1).Cells(8).Value = "オフ-同じ"
                Case 1
                    Me.DGVroom.Rows(i - 1).Cells(8).Value = "オン-違う"
                Case 2
                    Me.DGVroom.Rows(i - 1).Cells(8).Value = "オン-同じ"
            End Select
            If Room(i).intNoGakunenRenzoku = 1 Then
                Me.DGVroom.Rows(i - 1).Cells(9).Value = True
            Else
                Me.DGVroom.Rows(i - 1).Cells(9).Value = False
            End If
            Select Case Room(i).intRNoGakkouTime

                Case 0
                    Me.DGVroom.Rows(i - 1).Cells(10).Value = ""
                Case -1
                    Me.DGVroom.Rows(i - 1).Cells(10).Value = "オフ-違う"
                Case -2
                    Me.DGVroom.Rows(i - 1).Cells(10).Value = "オフ-同じ"
                Case 1
                    Me.DGVroom.Rows(i - 1).Cells(10).Value = "オン-違う"
                Case 2
                    Me.DGVroom.Rows(i - 1).Cells(10).Value = "オン-同じ"
            End Select
            If Room(i).intNoGakkouRenzoku = 1 Then
                Me.DGVroom.Rows(i - 1).Cells(11).Value = True
            Else
                Me.DGVroom.Rows(i - 1).Cells(11).Value = False
            End If
        Next
        SFin = True
        If gintRoom = 0 Then
            Me.DGVroom.RowCount = 2
        End If
        DGVComboCheck(LRoom, 1, DGVroom)
        Me.DGVroom.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Fills DGVLesson from Lesson(1..gintLesson). Flag columns are only ever set to True here, so
    ''' a 0 flag leaves the cell at its default.
    ''' </summary>
    Private Sub DGVlessonLoad()
        Dim i As Integer
        Me.DGVLesson.SuspendLayout()

        Me.DGVLesson.RowCount = gintLesson + 1

        For i = 1 To gintLesson
            Me.DGVLesson.Rows(i - 1).Cells(0).Value = Lesson(i).strZoku2
            Me.DGVLesson.Rows(i - 1).Cells(1).Value = Trim(Lesson(i).strName)
            Me.DGVLesson.Rows(i - 1).Cells(2).Value = Trim(Lesson(i).strName1)
            Me.DGVLesson.Rows(i - 1).Cells(3).Value = Trim(Lesson(i).strName2)
            If Me.LGaku.Items.Contains(Trim(Lesson(i).strZoku1)) Then Me.DGVLesson.Rows(i - 1).Cells(4).Value = Trim(Lesson(i).strZoku1)

            ' The room name is looked up only when intRoom does not exceed gintRoom; larger values
            ' leave the cell empty.
            If Lesson(i).intRoom <= gintRoom Then Me.DGVLesson.Rows(i - 1).Cells(5).Value = Trim(Room(Lesson(i).intRoom).strName)
            If Lesson(i).intNOCount = 1 Then Me.DGVLesson.Rows(i - 1).Cells(6).Value = True
            If Lesson(i).int2DayRun = 1 Then Me.DGVLesson.Rows(i - 1).Cells(7).Value = True
            If Lesson(i).int2DayOnly2 = 1 Then Me.DGVLesson.Rows(i - 1).Cells(8).Value = True
            If Lesson(i).int2DayWKEND = 1 Then Me.DGVLesson.Rows(i - 1).Cells(9).Value = True
            If Lesson(i).intCareAFTN = 1 Then Me.DGVLesson.Rows(i - 1).Cells(10).Value = True
            If Lesson(i).int2NoAFTN = 1 Then Me.DGVLesson.Rows(i - 1).Cells(11).Value = True
            If Lesson(i).int2PDay = 1 Then Me.DGVLesson.Rows(i - 1).Cells(12).Value = True
            ' int2PDState is shown as its number's text.
            Me.DGVLesson.Rows(i - 1).Cells(13).Value = Lesson(i).int2PDState.ToString
            If Lesson(i).int2PDEach = 1 Then Me.DGVLesson.Rows(i - 1).Cells(14).Value = True
            If Lesson(i).intSpecialP >= 1 Then Me.DGVLesson.Rows(i - 1).Cells(15).Value = True
            If Not Sinki Then
                Me.DGVLesson.Rows(i - 1).Tag = Lesson(i).Clones
                Me.DGVLesson.Rows(i - 1).DefaultCellStyle.BackColor = datacontainsColor
                FandS.DGVRowCellsSetTipText(Me.DGVLesson.Rows(i - 1), TipText_ColorKin)
            End If
        Next
        If gintLesson = 0 Then
            Me.DGVLesson.RowCount = 2
        End If
        Me.DGVLesson.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Fills DGVteach from Teach(1..gintTeach). Column 5 reads TTan, so DGVclassLoad must already
    ''' have filled it.
    ''' </summary>
    Private Sub DGVteachLoad()
        Dim i As Integer
        Me.DGVteach.SuspendLayout()

        Me.DGVteach.RowCount = gintTeach + 1

        For i = 1 To gintTeach
            Me.DGVteach.Rows(i - 1).Cells(0).Value = Trim(Teach(i).strName)
            Me.DGVteach.Rows(i - 1).Cells(1).Value = Trim(Teach(i).strName1)
            Me.DGVteach.Rows(i - 1).Cells(2).Value = Trim(Teach(i).strName2)
            Me.DGVteach.Rows(i - 1).Cells(3).Value = Teach(i).strZoku2
            If Me.TGaku.Items.Contains(Trim(Teach(i).strZoku1)) Then Me.DGVteach.Rows(i - 1).Cells(4).Value = Trim(Teach(i).strZoku1)
            ' intRoom is used as an index into TTan and is applied only while it is below the item
            ' count; larger values leave the cell empty.
            If Me.TTan.Items.Count > Teach(i).intRoom Then Me.DGVteach.Rows(i - 1).Cells(5).Value = TTan.Items(Teach(i).intRoom)
            Me.DGVteach.Rows(i - 1).Cells(6).Value = Teach(i).strZoku4
            If Teach(i).strZoku5 = "非常勤" Then Me.DGVteach.Rows(i - 1).Cells(7).Value = "非常勤"
            If Teach(i).optRENZOK = 1 Then Me.DGVteach.Rows(i - 1).Cells(8).Value = True
            If Teach(i).opt1JKN = 1 Then Me.DGVteach.Rows(i - 1).Cells(9).Value = True
            Me.DGVteach.Rows(i - 1).Cells(10).Value = Teach(i).strZoku6
            Me.DGVteach.Rows(i - 1).Cells(11).Value = Teach(i).optMAX
            Me.DGVteach.Rows(i - 1).Cells(12).Value = Teach(i).optMAXAM
            Me.DGVteach.Rows(i - 1).Cells(13).Value = Teach(i).optMAXPM
            Me.DGVteach.Rows(i - 1).Cells(14).Value = Teach(i).optMAXKousoku
            If Teach(i).optMAXKousokuHiruyasumi > 0 Then
                Me.DGVteach.Rows(i - 1).Cells(15).Value = True
            Else
                Me.DGVteach.Rows(i - 1).Cells(15).Value = False
            End If
            Me.DGVteach.Rows(i - 1).Cells(16).Value = Teach(i).optRENs
            ' The checkbox is ticked when optRENBRK is 0, the opposite sense to the other option
            ' columns.
            Me.DGVteach.Rows(i - 1).Cells(17).Value = Teach(i).optRENBRK = 0

            ' Zero or negative optNJKN is shown as 0.
            If Teach(i).optNJKN > 0 Then
                Me.DGVteach.Rows(i - 1).Cells(18).Value = Teach(i).optNJKN
            Else
                Me.DGVteach.Rows(i - 1).Cells(18).Value = 0
            End If

            If Teach(i).opt1JKin > 0 Then
                Me.DGVteach.Rows(i - 1).Cells(19).Value = True
            Else
                Me.DGVteach.Rows(i - 1).Cells(19).Value = False
            End If
            If Teach(i).optGOZEN > 0 Then
                Me.DGVteach.Rows(i - 1).Cells(20).Value = True
            Else
                Me.DGVteach.Rows(i - 1).Cells(20).Value = False
            End If
            Me.DGVteach.Rows(i - 1).Cells(21).Value = Teach(i).optONAJ > 0
            If Teach(i).optTCLSRen > 0 Then
                Me.DGVteach.Rows(i - 1).Cells(22).Value = True
            Else
                Me.DGVteach.Rows(i - 1).Cells(22).Value = False
            End If
            If Teach(i).optSameGakunen > 0 Then
                Me.DGVteach.Rows(i - 1).Cells(23).Value = True
            Else
                Me.DGVteach.Rows(i - 1).Cells(23).Value = False
            End If
            If Teach(i).optSameSchoolREN > 0 Then
                Me.DGVteach.Rows(i - 1).Cells(24).Value = True
            Else
                Me.DGVteach.Rows(i - 1).Cells(24).Value = False
            End If
            If Teach(i).optNoSameSchoolPDay > 0 Then
                Me.DGVteach.Rows(i - 1).Cells(25).Value = True
            Else
                Me.DGVteach.Rows(i - 1).Cells(25).Value = False
            End If
            If Not Sinki Then
                Me.DGVteach.Rows(i - 1).Tag = Teach(i).Clones
                Me.DGVteach.Rows(i - 1).DefaultCellStyle.BackColor = datacontainsColor
                FandS.DGVRowCellsSetTipText(Me.DGVteach.Rows(i - 1), TipText_ColorKin)
            End If
        Next
        If gintTeach = 0 Then
            Me.DGVteach.RowCount = 2
        End If
        Me.DGVteach.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Rebuilds all four grids and both lists from the in-memory tables, class first so that
    ''' teacher rows can resolve TTan. Complete is set only after every load has run.
    ''' </summary>
    Public Sub frmtsuika_Paint()

        Me.SuspendLayout()

        Me.DGVLesson.Rows.Clear()
        Me.DGVteach.Rows.Clear()
        Me.DGVroom.Rows.Clear()
        Me.DGVclass.Rows.Clear()
        Me.TTan.Items.Clear()
        Me.LRoom.Items.Clear()
        Me.TTan.Items.Add("　")
        Me.LRoom.Items.Add("　")
        DGVclassLoad()
        DGVroomLoad()
        DGVlessonLoad()
        DGVteachLoad()


        Me.ResumeLayout()
        Complete = True
    End Sub



End Class
