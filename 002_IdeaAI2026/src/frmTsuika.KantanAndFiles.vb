' Fills the class, room, teacher and lesson lists of the form from a chosen source and lets rows
' in the four grids be reset. Each sMakeKantan method switches on its selector field. Value 1
' reads a timetable file, through funGetIdeFile2 for ide/idex names and through subGetiddFILE
' otherwise, and value 2 reads a text file. Value 0 generates classes, loads the checked subject
' files for lessons and does nothing for teachers and rooms. BtnRoomReplace_Click is the room
' path: it validates the chosen file, sets pintRoomSEL, builds, redraws and reloads DGVroom. The
' browse buttons fill the file boxes, which are checked on Leave, with each control's Tag giving
' its index; ButtonR_KinOnly_Click and Ctrl+Shift+Backspace replace each selected row's iNM array
' with a copy of gintKihon.iNM.
Imports VB = Microsoft.VisualBasic
Partial Public Class frmTsuika
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Serves both the replace and the add buttons, and the sender decides which. The source option
    ''' is checked first, then the chosen file, and nothing is built unless both pass.
    ''' </summary>
    Private Sub BtnRoomReplace_Click(sender As System.Object, e As System.EventArgs) Handles BtnRoomReplace.Click, BtnRoomAdd.Click

        ' With neither option checked the handler leaves before pintRoomSEL is touched, so it
        ' keeps its previous value.
        If _OptRoom_1.Checked = False And _OptRoom_2.Checked = False Then
            MessageBox.Show(mdi2020.Instance, "教室の名称の簡単設定に対する操作を選択してください。")
            Exit Sub
        End If

        '時間割ファイルから教室名を作成
        If _OptRoom_1.Checked = True Then
            ' pintRoomSEL is what sMakeKantanR switches on; it is set before the file checks, so a
            ' failed check still leaves it at 1.
            pintRoomSEL = 1
            If TextJikanFile(3).Text = "" Then
                MessageBox.Show(mdi2020.Instance, "読み込む時間割ファイルを指定してください。", "ファイル名が未入力")
                _ComJikanFile_3.Focus()
                Exit Sub
            End If
            ' The Leave handler is called directly to reuse its existence check. It takes the
            ' index from the Tag of the box passed in, so TextJikanFile(3) is checked even though
            ' its Leave event is not wired to that handler.
            Call TextJikanFile_Leave(TextJikanFile(3), New EventArgs())
            ' A missing file makes the handler select the whole text, so a nonzero selection
            ' length is taken as a failed check and focus goes to the browse button.
            If TextJikanFile(3).SelectionLength > 0 Then
                _ComJikanFile_3.Focus()
                Exit Sub
            End If
        End If

        '教室名のテキストデータから教室名を作成
        If _OptRoom_2.Checked = True Then
            pintRoomSEL = 2
            If TextCSVFile(3).Text = "" Then
                MessageBox.Show(mdi2020.Instance, "読み込むテキストファイルを指定してください。", "ファイル名が未入力")
                _ComCSVFile_3.Focus()
                Exit Sub
            End If
            ' Same check as for the timetable route, using the text-file box with index 3 and its
            ' handler.
            Call TextCSVFile_Leave(TextCSVFile(3), New EventArgs())
            If TextCSVFile(3).SelectionLength > 0 Then
                _ComCSVFile_3.Focus()
                Exit Sub
            End If
        End If

        Dim blrplac As Boolean
        ' True for the replace button and False for the add button, since both are wired to this
        ' handler.
        blrplac = (sender Is BtnRoomReplace)

        Call ItteIfNotSinki()

        ' Only a replace zeroes gintRoom before building, so an add leaves gintRoom as it was when
        ' sMakeKantanR runs.
        If blrplac = True Then gintRoom = 0

        Call sMakeKantanR()

        ' ERASE_BY_CRLT, with only its fourth flag set, runs only on a replace while Sinki is
        ' False; an add, or any click while Sinki is True, skips it.
        If Sinki=False then
        If blrplac = True Then
            Call ERASE_BY_CRLT(False, False, False, True)
        End If
        End If

        ' These redisplay steps run for both buttons, and DGVroomLoad comes last, after the build
        ' and the repaint.
        Call sJSSETALL(True)
        Call sfrmPaintALLnMe(Me, False)
        Call DGVroomLoad()


    End Sub

    Private Sub TextCSVFile_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles _TextCSVFile_0.Leave, _TextCSVFile_1.Leave, _TextCSVFile_2.Leave, _TextCSVFile_3.Leave
        ' Tag holds the box's index into TextCSVFile, and CInt throws if the Tag is not a number.
        Dim Index As Integer = CInt(eventSender.Tag)

        ' A missing file shows a message and selects the text. Leave cannot cancel, so focus still moves on.
        If FileExists(TextCSVFile(Index).Text) = False Then
            MessageBox.Show(mdi2020.Instance, "指定されたテキストデータファイルは、存在しないか現在使用できません。参照ボタンを使って、別のファイルを指定してください。", "ファイルのエラー")
            TextCSVFile(Index).SelectAll()
            Exit Sub
        End If

    End Sub

    Private Sub TextJikanFile_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles _TextJikanFile_0.Leave, _TextJikanFile_1.Leave, _TextJikanFile_2.Leave
        Dim Index As Integer = CInt(eventSender.Tag)

        ' Same existence check as TextCSVFile_Leave; a missing file leaves its text fully
        ' selected, which BtnRoomReplace_Click reads as a failure.
        If FileExists(TextJikanFile(Index).Text) = False Then
            MessageBox.Show(mdi2020.Instance, "指定された時間割データファイルは、存在しないか現在使用できません。参照ボタンを使って、別のファイルを指定してください。", "ファイルのエラー")
            TextJikanFile(Index).SelectAll()
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Builds the teacher list from the source chosen by pintTeachSEL, and value 0 leaves the list
    ''' as it is.
    ''' </summary>
    Private Sub sMakeKantanT()

        Select Case pintTeachSEL
            Case 0 '既に読み込まれている時間割に上書き
            Case 1 '時間割ファイルから先生名を作成

                ' The first test uses the untrimmed text and the second the trimmed text, so
                ' "a.IDE" and " a.idex " both go to funGetIdeFile2, while "a.idd" or any other
                ' ending goes to subGetiddFILE.
                If VB.LCase(VB.Right(_TextJikanFile_2.Text, 3)) = "ide" Or VB.LCase(VB.Right(VB.Trim(_TextJikanFile_2.Text), 4)) = "idex" Then
                    ' The two readers get different marker strings for teachers ("    T " and "
                    ' T  "), so keep each exactly as written.
                    funGetIdeFile2(_TextJikanFile_2.Text, "    T ")
                Else
                    subGetiddFILE(_TextJikanFile_2.Text, "   T  ")
                    subColTset()
                End If

            Case 2 '読み込まれていない教諭名のテキストデータから先生名を作成

                ' Reads teacher names from the text file in the box with index 2.
                Call subTeachGet(_TextCSVFile_2.Text)
                subColTset()

        End Select

    End Sub

    ''' <summary>
    ''' Builds the class list, and value 0 generates names from the form's settings instead of
    ''' reading a file.
    ''' </summary>
    Private Sub sMakeKantanC()
        Select Case pintClassSEL
            Case 0 '既に読み込まれている時間割に上書き
                ' Any earlier value of gintClass is dropped before sMakeClassRoom runs when value
                ' 0 is chosen.
                gintClass = 0
                Call sMakeClassRoom()
                subColCset()
            Case 1 '時間割ファイルから学級名を作成

                If VB.LCase(VB.Right(_TextJikanFile_0.Text, 3)) = "ide" Or VB.LCase(VB.Right(VB.Trim(_TextJikanFile_0.Text), 4)) = "idex" Then
                    funGetIdeFile2(_TextJikanFile_0.Text, " C    ")
                Else
                    Dim i As Integer
                    i = subGetiddFILE(_TextJikanFile_0.Text, " C    ")
                    subColCset()

                End If
            Case 2 '読み込まれていない学級データから学級を作成
                Call subClassGet(_TextCSVFile_0.Text, 1)
                subColCset()
        End Select
    End Sub

    ''' <summary>
    ''' Builds the room list from the source that BtnRoomReplace_Click stores in pintRoomSEL. Unlike
    ''' teachers and lessons, both readers here get the same marker string.
    ''' </summary>
    Private Sub sMakeKantanR()
        Select Case pintRoomSEL
            Case 0 '既に読み込まれている時間割に上書き
            Case 1 '時間割ファイルから教室名を作成

                If VB.LCase(VB.Right(_TextJikanFile_3.Text, 3)) = "ide" Or VB.LCase(VB.Right(VB.Trim(_TextJikanFile_3.Text), 4)) = "idex" Then
                    funGetIdeFile2(_TextJikanFile_3.Text, "  R   ")
                Else
                    subGetiddFILE(_TextJikanFile_3.Text, "  R   ")
                    subColRset()
                End If

            Case 2 '読み込まれていない教室データから教室を作成

                Call subRoomGet(_TextCSVFile_3.Text)
                subColRset()

        End Select
    End Sub

    ''' <summary>
    ''' Builds the lesson list, and value 0 zeroes gintLesson and then loads one .dat file per
    ''' checked subject box.
    ''' </summary>
    Private Sub sMakeKantanL()

        Select Case pintLessonSEL
            Case 0 '既に読み込まれている時間割に上書き
                gintLesson = 0
                Dim h As Integer
                ' Looks at CheckKamoku(0) through CheckKamoku(15). CheckState 1 is Checked, so an
                ' indeterminate box (2) is skipped; with boxes 0 and 3 checked, subKamGet runs
                ' twice, each time on gstrAplPath, the box text and ".dat" joined.
                For h = 0 To 15
                    If CheckKamoku(h).CheckState = 1 Then
                        subKamGet(gstrAplPath & CheckKamoku(h).Text & ".dat")
                    End If
                Next h
                subColLset()

            Case 1 '時間割ファイルから授業名を作成

                If VB.LCase(VB.Right(_TextJikanFile_1.Text, 3)) = "ide" Or VB.LCase(VB.Right(VB.Trim(_TextJikanFile_1.Text), 4)) = "idex" Then
                    funGetIdeFile2(_TextJikanFile_1.Text, "   L  ")
                Else

                    ' The ide reader gets "   L  " and this reader "  L   "; keep each as written.
                    subGetiddFILE(_TextJikanFile_1.Text, "  L   ")
                    subColLset()
                End If

            Case 2 '読み込まれていない授業名から授業を作成

                Call subKamGet(_TextCSVFile_1.Text)
                subColLset()

        End Select
    End Sub
    ''' <summary>
    ''' Generates class names from the form's settings. Val gives 0 for an empty or non-numeric box,
    ''' so blank fields pass 0 to the builders.
    ''' </summary>
    Private Sub sMakeClassRoom()

        Dim intGAKKYU As Integer = Val(_Text1_0.Text)
        Dim intKUMI As Integer = Val(_Text1_1.Text)

        Dim strHyphen As String
        ' A checked _Checkh_0 passes the full-width hyphen to the builders; otherwise an empty
        ' string is passed.
        If _Checkh_0.CheckState = 1 Then
            strHyphen = "－"
        Else
            strHyphen = ""
        End If

        ' intNensu packs two boxes as bits, with _CheckNen_0 as 1 and _CheckNen_1 as 2, so it runs
        ' from 0 to 3; both checked gives 3.
        Dim intNensu As Integer
        intNensu = 0
        If _CheckNen_0.CheckState = 1 Then intNensu = 1
        If _CheckNen_1.CheckState = 1 Then intNensu = intNensu + 2

        ' intClsname packs three boxes as bits 1, 2 and 4, with a range of 0 to 7; for example,
        ' _CheckCLS_0 and _CheckCLS_2 checked give 1 + 4 = 5.
        Dim intClsname As Integer
        intClsname = 0
        If _CheckCLS_0.CheckState = 1 Then intClsname = intClsname + 1
        If _CheckCLS_1.CheckState = 1 Then intClsname = intClsname + 2
        If _CheckCLS_2.CheckState = 1 Then intClsname = intClsname + 4

        ' subMakeClassRoomTK is used only when intGAKKYU is 6 and both the TYUU and KOUK user
        ' settings equal 1; GetSetting returns the default 0 for a missing key, which sends the
        ' call to subMakeClassRoom.
        If intGAKKYU = 6 And GetSetting("ideaAI2026T", "USER", "TYUU", 0) = 1 And GetSetting("ideaAI2026T", "USER", "KOUK", 0) = 1 Then
            '主前の場合
            Call subMakeClassRoomTK(intGAKKYU, intKUMI, strHyphen, intNensu, intClsname, _Checkh_1.Checked, bolRomRep)
        Else
            Call subMakeClassRoom(intGAKKYU, intKUMI, strHyphen, intNensu, intClsname, _Checkh_1.Checked, bolRomRep)
        End If


        ' The special-room file is loaded only when both flags are on. ChkLoadDefaultRoom can stay
        ' checked while disabled, but a False bolRomRep still blocks the load.
        If bolRomRep = True And bolRomDefLoad = True Then
            subRoomGet(gstrAplPath & "特別教室.dat")
        End If
        On Error GoTo 0
        Exit Sub
    End Sub

    ''' <summary>
    ''' The default-room box can be used only while room replacement is on, and bolRomRep mirrors
    ''' the box for sMakeClassRoom.
    ''' </summary>
    Private Sub ChkClsRoomRep_CheckedChanged(sender As Object, e As EventArgs) Handles ChkClsRoomRep.CheckedChanged

        ChkLoadDefaultRoom.Enabled = ChkClsRoomRep.Checked
        bolRomRep = ChkClsRoomRep.Checked
    End Sub

    ''' <summary>
    ''' Mirrors the box into bolRomDefLoad, which sMakeClassRoom reads together with bolRomRep.
    ''' </summary>
    Private Sub ChkLoadDefaultRoom_CheckedChanged(sender As Object, e As EventArgs) Handles ChkLoadDefaultRoom.CheckedChanged
        bolRomDefLoad = ChkLoadDefaultRoom.Checked
    End Sub

    ''' <summary>
    ''' Browse button for a text file, with Tag giving the index of the box it fills.
    ''' fstrGetPathName gets 9 for index 3 and 8 for the others, along with the box's current text.
    ''' </summary>
    Private Sub ComCSVFile_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles _ComCSVFile_0.Click, _ComCSVFile_1.Click, _ComCSVFile_2.Click, _ComCSVFile_3.Click
        Dim Index As Integer = CInt(eventSender.Tag)
        Dim strFileName As String
        If Index = 3 Then
            strFileName = fstrGetPathName(9, TextCSVFile(Index).Text)
        Else
            strFileName = fstrGetPathName(8, TextCSVFile(Index).Text)
        End If

        ' An empty result leaves the box unchanged, so the old path stays.
        If strFileName <> "" Then
            TextCSVFile(Index).Text = strFileName
        End If
        Exit Sub
    End Sub

    Private Sub ComJikanFile_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles _ComJikanFile_0.Click, _ComJikanFile_1.Click, _ComJikanFile_2.Click, _ComJikanFile_3.Click
        Dim Index As Integer = CInt(eventSender.Tag)
        Dim strFileName As String
        ' All four timetable boxes pass the same first argument, 3.
        strFileName = fstrGetPathName(3, TextJikanFile(Index).Text)

        If strFileName <> "" Then
            TextJikanFile(Index).Text = strFileName
        End If
        Exit Sub
    End Sub

    ''' <summary>
    ''' Ctrl+Backspace without Shift replays CellValueChanged on column 1 of the row of every
    ''' selected cell, so a row with three selected cells is handled three times.
    ''' Ctrl+Shift+Backspace drops the restriction settings of those rows, as ButtonR_KinOnly_Click
    ''' does. Every other key does nothing here.
    ''' </summary>
    Private Sub DGVteach_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles DGVteach.PreviewKeyDown, DGVclass.PreviewKeyDown, DGVroom.PreviewKeyDown, DGVLesson.PreviewKeyDown

        ' KeyData And Keys.KeyCode strips the modifiers, so Backspace matches only with Control
        ' held; any other key, or Backspace without Control, leaves at once.
        If (e.KeyData And Keys.KeyCode) = Keys.Back AndAlso (e.KeyData And Keys.Control) = Keys.Control Then
            If Not (e.KeyData And Keys.Shift) = Keys.Shift Then
                ' One handler serves all four grids, so sender.Name picks the grid, and column
                ' index 1 is passed to that grid's own CellValueChanged handler.
                Select Case sender.Name
                    Case "DGVclass"
                        If DGVclass.SelectedCells Is Nothing OrElse DGVclass.SelectedCells Is Nothing Then Exit Sub
                        For Each dgvc As DataGridViewCell In DGVclass.SelectedCells
                            DGVclass_CellValueChanged(sender, New DataGridViewCellEventArgs(1, dgvc.RowIndex))
                        Next
                    Case "DGVroom"
                        If DGVroom.SelectedCells Is Nothing OrElse DGVroom.SelectedCells Is Nothing Then Exit Sub
                        For Each dgvc As DataGridViewCell In DGVroom.SelectedCells
                            DGVroom_CellValueChanged(sender, New DataGridViewCellEventArgs(1, dgvc.RowIndex))
                        Next
                    Case "DGVLesson"
                        If DGVLesson.SelectedCells Is Nothing OrElse DGVLesson.SelectedCells Is Nothing Then Exit Sub
                        For Each dgvc As DataGridViewCell In DGVLesson.SelectedCells
                            DGVLesson_CellValueChanged(sender, New DataGridViewCellEventArgs(1, dgvc.RowIndex))
                        Next
                    Case "DGVteach"
                        If DGVteach.SelectedCells Is Nothing OrElse DGVteach.SelectedCells Is Nothing Then Exit Sub
                        For Each dgvc As DataGridViewCell In DGVteach.SelectedCells
                            DGVteach_CellValueChanged(sender, New DataGridViewCellEventArgs(1, dgvc.RowIndex))
                        Next
                End Select
                ' Leaving here keeps plain Ctrl+Backspace from also running the reset below.
                Exit Sub
            End If
        Else
            Exit Sub
        End If

        ' Only Ctrl+Shift+Backspace reaches this block, which resets the selected rows the same
        ' way ButtonR_KinOnly_Click does.
        Select Case sender.Name
            Case "DGVclass"
                If DGVclass.SelectedCells Is Nothing OrElse DGVclass.SelectedCells Is Nothing Then Exit Sub
                For Each dgvc As DataGridViewCell In DGVclass.SelectedCells
                    If DGVclass.Rows(dgvc.RowIndex).Tag Is Nothing Then Continue For
                    '選択行にタグが有る=行の種類の判定を通過している場合行の中身を更新します。
                    '行の「中身」は種類が一致していないと更新できないから。
                    Dim a As Define.tblClass
                    ' iNM is replaced by a clone of gintKihon.iNM, so later edits to the row's
                    ' array do not reach gintKihon's array.
                    a = DGVclass.Rows(dgvc.RowIndex).Tag.Clones
                    a.iOPT.iNM = CType(gintKihon.iNM.Clone, Integer(,))
                    DGVclass.Rows(dgvc.RowIndex).Tag = a.Clones
                    ' Back color and tip text are set the same way as in ButtonR_KinOnly_Click.
                    DGVclass.Rows(dgvc.RowIndex).DefaultCellStyle.BackColor = datapartColor
                    FandS.DGVRowCellsSetTipText(DGVclass.Rows(dgvc.RowIndex), TipText_ColorOnly)
                Next
            Case "DGVroom"
                If DGVroom.SelectedCells Is Nothing OrElse DGVroom.SelectedCells Is Nothing Then Exit Sub
                For Each dgvc As DataGridViewCell In DGVroom.SelectedCells
                    If DGVroom.Rows(dgvc.RowIndex).Tag Is Nothing Then Continue For
                    '選択行にタグが有る=行の種類の判定を通過している場合行の中身を更新します。
                    '行の「中身」は種類が一致していないと更新できないから。
                    Dim a As Define.tblClass
                    ' DGVroom rows are read as Define.tblClass, the same type as class rows.
                    a = DGVroom.Rows(dgvc.RowIndex).Tag.Clones
                    a.iOPT.iNM = CType(gintKihon.iNM.Clone, Integer(,))
                    DGVroom.Rows(dgvc.RowIndex).Tag = a.Clones
                    DGVroom.Rows(dgvc.RowIndex).DefaultCellStyle.BackColor = datapartColor
                    FandS.DGVRowCellsSetTipText(DGVroom.Rows(dgvc.RowIndex), TipText_ColorOnly)
                Next
            Case "DGVLesson"
                If DGVLesson.SelectedCells Is Nothing OrElse DGVLesson.SelectedCells Is Nothing Then Exit Sub
                For Each dgvc As DataGridViewCell In DGVLesson.SelectedCells
                    If DGVLesson.Rows(dgvc.RowIndex).Tag Is Nothing Then Continue For
                    '選択行にタグが有る=行の種類の判定を通過している場合行の中身を更新します。
                    '行の「中身」は種類が一致していないと更新できないから。
                    Dim a As Define.tblLesson
                    ' Lesson rows use Define.tblLesson; here the color is set before the Tag is
                    ' stored, which has the same effect.
                    a = DGVLesson.Rows(dgvc.RowIndex).Tag.Clones
                    a.iOPT.iNM = CType(gintKihon.iNM.Clone, Integer(,))
                    DGVLesson.Rows(dgvc.RowIndex).DefaultCellStyle.BackColor = datapartColor
                    DGVLesson.Rows(dgvc.RowIndex).Tag = a.Clones
                    FandS.DGVRowCellsSetTipText(DGVLesson.Rows(dgvc.RowIndex), TipText_ColorOnly)
                Next
            Case "DGVteach"
                If DGVteach.SelectedCells Is Nothing OrElse DGVteach.SelectedCells Is Nothing Then Exit Sub
                For Each dgvc As DataGridViewCell In DGVteach.SelectedCells
                    If DGVteach.Rows(dgvc.RowIndex).Tag Is Nothing Then Continue For
                    '選択行にタグが有る=行の種類の判定を通過している場合行の中身を更新します。
                    '行の「中身」は種類が一致していないと更新できないから。
                    Dim a As Define.tblTeach
                    a = DGVteach.Rows(dgvc.RowIndex).Tag.Clones
                    a.iOPT.iNM = CType(gintKihon.iNM.Clone, Integer(,))
                    DGVteach.Rows(dgvc.RowIndex).DefaultCellStyle.BackColor = datapartColor
                    DGVteach.Rows(dgvc.RowIndex).Tag = a.Clones
                    FandS.DGVRowCellsSetTipText(DGVteach.Rows(dgvc.RowIndex), TipText_ColorOnly)
                Next
        End Select
    End Sub

    ''' <summary>
    ''' Resets the selected rows of the grid on the current tab: 0 is class, 1 room, 2 lesson and 3
    ''' teacher, and any other index does nothing. A row with several selected cells is reset once
    ''' per cell with the same result each time, and rows without a Tag are skipped.
    ''' </summary>
    Private Sub ButtonR_KinOnly_Click(sender As Object, e As EventArgs) Handles ButtonR_KinOnly.Click
        Select Case setTabs.SelectedIndex
            Case 0
                If DGVclass.SelectedCells Is Nothing Then Exit Sub
                For Each dgvc As DataGridViewCell In DGVclass.SelectedCells
                    If DGVclass.Rows(dgvc.RowIndex).Tag Is Nothing Then Continue For
                    Dim a As Define.tblClass
                    a = DGVclass.Rows(dgvc.RowIndex).Tag.Clones
                    ' A clone is taken so that the row's iNM and gintKihon.iNM are not the same
                    ' array.
                    a.iOPT.iNM = CType(gintKihon.iNM.Clone, Integer(,))
                    DGVclass.Rows(dgvc.RowIndex).Tag = a.Clones
                    DGVclass.Rows(dgvc.RowIndex).DefaultCellStyle.BackColor = datapartColor
                    FandS.DGVRowCellsSetTipText(DGVclass.Rows(dgvc.RowIndex), TipText_ColorOnly)
                Next
            Case 1
                If DGVroom.SelectedCells Is Nothing Then Exit Sub
                For Each dgvc As DataGridViewCell In DGVroom.SelectedCells
                    If DGVroom.Rows(dgvc.RowIndex).Tag Is Nothing Then Continue For
                    Dim a As Define.tblClass
                    a = DGVroom.Rows(dgvc.RowIndex).Tag.Clones
                    a.iOPT.iNM = CType(gintKihon.iNM.Clone, Integer(,))
                    DGVroom.Rows(dgvc.RowIndex).Tag = a.Clones
                    DGVroom.Rows(dgvc.RowIndex).DefaultCellStyle.BackColor = datapartColor
                    FandS.DGVRowCellsSetTipText(DGVroom.Rows(dgvc.RowIndex), TipText_ColorOnly)
                Next
            Case 2
                If DGVLesson.SelectedCells Is Nothing Then Exit Sub
                For Each dgvc As DataGridViewCell In DGVLesson.SelectedCells
                    If DGVLesson.Rows(dgvc.RowIndex).Tag Is Nothing Then Continue For
                    Dim a As Define.tblLesson
                    a = DGVLesson.Rows(dgvc.RowIndex).Tag.Clones
                    a.iOPT.iNM = CType(gintKihon.iNM.Clone, Integer(,))
                    DGVLesson.Rows(dgvc.RowIndex).DefaultCellStyle.BackColor = datapartColor
                    DGVLesson.Rows(dgvc.RowIndex).Tag = a.Clones
                    FandS.DGVRowCellsSetTipText(DGVLesson.Rows(dgvc.RowIndex), TipText_ColorOnly)
                Next
            Case 3
                If DGVteach.SelectedCells Is Nothing Then Exit Sub
                For Each dgvc As DataGridViewCell In DGVteach.SelectedCells
                    If DGVteach.Rows(dgvc.RowIndex).Tag Is Nothing Then Continue For
                    ' Teacher rows use Define.tblTeach; the steps match the other tabs.
                    Dim a As Define.tblTeach
                    a = DGVteach.Rows(dgvc.RowIndex).Tag.Clones
                    a.iOPT.iNM = CType(gintKihon.iNM.Clone, Integer(,))
                    DGVteach.Rows(dgvc.RowIndex).DefaultCellStyle.BackColor = datapartColor
                    DGVteach.Rows(dgvc.RowIndex).Tag = a.Clones
                    FandS.DGVRowCellsSetTipText(DGVteach.Rows(dgvc.RowIndex), TipText_ColorOnly)
                Next
        End Select
    End Sub
End Class
