''' <summary>
''' Opens or raises the MDI child windows that show one class, room, lesson or teacher, plus the two
''' timetable grid windows. Each *Show routine first scans mdi2020.Instance().MdiChildren for a
''' window of the matching form name whose label text equals the key, and reuses it. Only when none
''' matches does it create a new window. The aobj* helpers and the *JsShow loops use late binding,
''' so member access on the forms is resolved at run time. New class, lesson and room windows get
''' their number through gintCNO, gintLNO and gintRNO, and teacher windows through gintTNO, each set
''' before the form is shown. KanrenFrmsS_Show reads the double-click flag arrays for one position
''' and option and passes one record to ClsShow, RomShow, LsnShow and TeaShow.
''' </summary>
Module frmShows
    ''' <summary>
    ''' Both index arguments address the same cell in all eight GINT_DBLC_* arrays, and a value
    ''' above zero there turns on one window kind. Records with intHOPT of zero or less open
    ''' nothing.
    ''' </summary>
    Friend Sub KanrenFrmsS_Show(wkNKJH As TblNKJH, IntIchiIndex As Integer, intIndexOfOpt1 As Integer)
        If wkNKJH.intHOPT > 0 Then
            ' Records with intHOPT from 1 to 29 whose intNum is within gintJyugyo are looked up in
            ' JUGYO, and only the first CRLT entry is used. For example, intHOPT 5 and intNum 3
            ' with gintJyugyo 10 opens windows for JUGYO(3).CRLT(0). Every other positive intHOPT,
            ' or an intNum past gintJyugyo, goes to the Sentaku branch.
            If wkNKJH.intHOPT < 30 AndAlso wkNKJH.intNum <= gintJyugyo Then     'for jyugyou  intHOPT 
                If GINT_DBLC_BJYU_C(IntIchiIndex, intIndexOfOpt1) > 0 Then
                    ClsShow(JUGYO(wkNKJH.intNum).CRLT(0).intC.ToString)
                End If
                If GINT_DBLC_BJYU_R(IntIchiIndex, intIndexOfOpt1) > 0 Then
                    RomShow(JUGYO(wkNKJH.intNum).CRLT(0).intR.ToString)
                End If
                If GINT_DBLC_BJYU_L(IntIchiIndex, intIndexOfOpt1) > 0 Then
                    LsnShow(JUGYO(wkNKJH.intNum).CRLT(0).intL.ToString)
                End If
                If GINT_DBLC_BJYU_T(IntIchiIndex, intIndexOfOpt1) > 0 Then
                    TeaShow(JUGYO(wkNKJH.intNum).CRLT(0).intT.ToString)
                End If
            Else
                ' Here each flag can open several windows, one per item in the Sentaku(intNum)
                ' collection for intJnum. Any exception while looking up or walking a collection
                ' ends that loop silently, and the next flag is still checked. Windows already
                ' opened stay open.
                If GINT_DBLC_BSEN_C(IntIchiIndex, intIndexOfOpt1) > 0 Then
                    Try
                        For Each prp1 In Sentaku(wkNKJH.intNum).JCCdict(wkNKJH.intJnum)
                            ClsShow(prp1.ToString)
                        Next

                    Catch ex As Exception

                    End Try
                End If
                If GINT_DBLC_BSEN_R(IntIchiIndex, intIndexOfOpt1) > 0 Then
                    Try
                        For Each prp1 In Sentaku(wkNKJH.intNum).JRRdict(wkNKJH.intJnum)
                            RomShow(prp1.ToString)
                        Next

                    Catch ex As Exception

                    End Try
                End If
                If GINT_DBLC_BSEN_L(IntIchiIndex, intIndexOfOpt1) > 0 Then
                    Try
                        For Each prp1 In Sentaku(wkNKJH.intNum).JLLdict(wkNKJH.intJnum)
                            LsnShow(prp1.ToString)
                        Next
                    Catch ex As Exception

                    End Try
                End If
                If GINT_DBLC_BSEN_T(IntIchiIndex, intIndexOfOpt1) > 0 Then
                    Try
                        For Each prp1 In Sentaku(wkNKJH.intNum).JTTdict(wkNKJH.intJnum)
                            TeaShow(prp1.ToString)
                        Next
                    Catch ex As Exception

                    End Try
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' focuscnt of zero or less skips focusing. On a reused window any FocusControl error is
    ''' ignored, but on a new window it is not caught.
    ''' </summary>
    Public Sub ClsShow(ByVal lcText As String, Optional ByVal focuscnt As Integer = 0)
        Dim aobj As Object
        Dim frmA As Form
        For Each frmA In mdi2020.Instance().MdiChildren
            aobj = frmA
            ' aobjCls restores and raises the match itself, so the loop stops at the first
            ' matching child.
            If aobjCls(aobj, lcText) Then
                Try
                    If focuscnt > 0 Then
                        aobj.FocusControl(focuscnt)
                    End If
                Catch ex As Exception

                End Try
                Exit Sub
            End If
        Next
        ' TryParse writes gintCNO before the form is created. For "12", gintCNO becomes 12 and a
        ' window labelled "12" opens. For "abc", TryParse leaves 0, the Else branch resets it to
        ' 1, and no window opens.
        If Integer.TryParse(lcText, gintCNO) Then
            Dim cwin As New frmClassS
            cwin.lblClass.Text = lcText
            cwin.Show()
            cwin.BringToFront()
            If focuscnt > 0 Then
                cwin.FocusControl(focuscnt)
            End If
        Else
            gintCNO = 1
        End If
    End Sub
    ''' <summary>
    ''' Matches on the form's Name property and the exact lblClass text. WindowState 0 is
    ''' FormWindowState.Normal, which restores a minimized window before it is raised.
    ''' </summary>
    Public Function aobjCls(ByRef aobj As Object, ByVal lblText As String) As Boolean
        aobjCls = False
        If aobj.Name = "frmClassS" Then
            If aobj.lblClass.Text = lblText Then
                aobj.WindowState = 0
                aobj.BringToFront()
                aobjCls = True
            End If
        End If
    End Function
    ''' <summary>
    ''' Follows the same lookup-then-create steps as ClsShow, with gintLNO and lblLesson in place of
    ''' the class global and label.
    ''' </summary>
    Public Sub LsnShow(ByVal lsText As String, Optional ByVal focuscnt As Integer = 0)
        Dim aobj As Object
        Dim frmA As Form
        For Each frmA In mdi2020.Instance().MdiChildren
            aobj = frmA
            If aobjLsn(aobj, lsText) Then
                Try
                    If focuscnt > 0 Then
                        aobj.FocusControl(focuscnt)
                    End If
                Catch ex As Exception

                End Try
                Exit Sub
            End If
        Next
        If Integer.TryParse(lsText, gintLNO) Then
            Dim cwin As New frmLessonS
            cwin.lblLesson.Text = lsText
            cwin.Show()
            cwin.BringToFront()
            If focuscnt > 0 Then
                cwin.FocusControl(focuscnt)
            End If
        Else
            gintLNO = 1
        End If

    End Sub
    Public Function aobjLsn(aobj As Object, ByVal lblText As String) As Boolean
        aobjLsn = False
        If aobj.Name = "frmLessonS" Then
            If aobj.lblLesson.Text = lblText Then
                aobj.WindowState = 0
                aobj.BringToFront()
                aobjLsn = True
            End If
        End If
    End Function
    ''' <summary>
    ''' Unlike the class, lesson and room versions, the text goes into gintTNO with no numeric
    ''' check. The label is filled only after Show has run.
    ''' </summary>
    Public Sub TeaShow(ByVal ltText As String, Optional ByVal focuscnt As Integer = 0)
        Dim aobj As Object
        Dim frmA As Form
        For Each frmA In mdi2020.Instance().MdiChildren
            aobj = frmA
            If aobjTea(aobj, ltText) Then
                Try
                    If focuscnt > 0 Then
                        aobj.FocusControl(focuscnt)
                    End If
                Catch ex As Exception

                End Try
                Exit Sub
            End If
        Next
        Dim cwin As New frmTeachS
        gintTNO = ltText
        cwin.Show()
        cwin.lblTeach.Text = ltText
        cwin.BringToFront()
        If focuscnt > 0 Then
            cwin.FocusControl(focuscnt)
        End If
    End Sub
    Public Function aobjTea(aobj As Object, ByVal lblText As String) As Boolean
        aobjTea = False
        If aobj.Name = "frmTeachS" Then
            If aobj.lblTeach.Text = lblText Then
                aobj.WindowState = 0
                aobj.BringToFront()
                aobjTea = True
            End If
        End If
    End Function
    ''' <summary>
    ''' Follows the same flow as ClsShow using gintRNO and lblRoom. Non-numeric text opens nothing
    ''' and leaves gintRNO at 1.
    ''' </summary>
    Public Sub RomShow(ByVal lrText As String, Optional ByVal focuscnt As Integer = 0)
        Dim aobj As Object
        Dim frmA As Form
        For Each frmA In mdi2020.Instance().MdiChildren
            aobj = frmA
            If aobjRom(aobj, lrText) Then
                Try
                    If focuscnt > 0 Then
                        aobj.FocusControl(focuscnt)
                    End If
                Catch ex As Exception

                End Try
                Exit Sub
            End If
        Next
        If Integer.TryParse(lrText, gintRNO) Then
            Dim cwin As New frmRoomS
            cwin.lblRoom.Text = lrText
            cwin.Show()
            cwin.BringToFront()
            If focuscnt > 0 Then
                cwin.FocusControl(focuscnt)
            End If
        Else
            gintRNO = 1
        End If
    End Sub
    Public Function aobjRom(aobj As Object, ByVal lblText As String) As Boolean
        aobjRom = False
        If aobj.Name = "frmRoomS" Then
            If aobj.lblRoom.Text = lblText Then
                aobj.WindowState = 0
                aobj.BringToFront()
                aobjRom = True
            End If
        End If
    End Function
    ''' <summary>
    ''' Reuses a frmClassJS child whose lblClass text equals lsText, and calls Show on it as well as
    ''' restoring it. When none matches, this routine does not pass lsText to the new window.
    ''' </summary>
    Public Sub ClsJsShow(lsText As String)
        Dim frmA As Object
        For Each frmA In mdi2020.Instance().MdiChildren
            If frmA.Name = "frmClassJS" Then
                If frmA.lblClass.Text = lsText Then
                    frmA.Show()
                    frmA.WindowState = 0
                    frmA.BringToFront()

                    Exit Sub
                End If
            End If
        Next
        Dim cwin As New frmClassJS
        cwin.Show()
        cwin.BringToFront()
    End Sub
    ''' <summary>
    ''' Uses the same match-or-create pattern for frmRoomJS, keyed on lblRoom.
    ''' </summary>
    Public Sub RomJsShow(lrText As String)
        Dim frmA As Object
        For Each frmA In mdi2020.Instance().MdiChildren
            If frmA.Name = "frmRoomJS" Then
                If frmA.lblRoom.Text = lrText Then
                    frmA.Show()
                    frmA.WindowState = 0
                    frmA.BringToFront()

                    Exit Sub
                End If
            End If
        Next
        Dim cwin As New frmRoomJS
        cwin.Show()
        cwin.BringToFront()
    End Sub
    ''' <summary>
    ''' Uses the same match-or-create pattern for frmLessonJS, keyed on lblLesson.
    ''' </summary>
    Public Sub LsnJsShow(llText As String)
        Dim frmA As Object
        For Each frmA In mdi2020.Instance().MdiChildren
            If frmA.Name = "frmLessonJS" Then
                If frmA.lblLesson.Text = llText Then
                    frmA.Show()
                    frmA.WindowState = 0
                    frmA.BringToFront()

                    Exit Sub
                End If
            End If
        Next
        Dim cwin As New frmLessonJS
        cwin.Show()
        cwin.BringToFront()
    End Sub
    ''' <summary>
    ''' Uses the same match-or-create pattern for frmTeachJS, keyed on lblTeach.
    ''' </summary>
    Public Sub TeaJsShow(laText As String)
        Dim frmA As Object
        For Each frmA In mdi2020.Instance().MdiChildren
            If frmA.Name = "frmTeachJS" Then
                If frmA.lblTeach.Text = laText Then
                    frmA.Show()
                    frmA.WindowState = 0
                    frmA.BringToFront()

                    Exit Sub
                End If
            End If
        Next
        Dim cwin As New frmTeachJS
        cwin.Show()
        cwin.BringToFront()
    End Sub
    ''' <summary>
    ''' Works on the single frmJyugyo.Instance rather than scanning MDI children. The scroll is
    ''' guarded but the cell selection is not, so a row or col outside grdJyu throws after the
    ''' window is shown, and the empty Catch ends the call quietly.
    ''' </summary>
    Friend Sub JUGYO_Show(row As Integer, col As Integer)
        Try

            With frmJyugyo.Instance
                .Show()
                .Focus()
                .BringToFront()

                ' DisplayedRowCount(True) also counts partly visible rows. Setting
                ' FirstDisplayedScrollingRowIndex with no displayed rows or with a row past
                ' RowCount would raise, which is why both checks are needed.
                If .grdJyu.DisplayedRowCount(True) > 0 AndAlso
                   .grdJyu.RowCount > row Then
                    .grdJyu.FirstDisplayedScrollingRowIndex = row '19/11/10

                End If
                .grdJyu(col, row).Selected = True

            End With
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' SS picks the ComboS entry before the grid is touched. A row of 0 skips scrolling and
    ''' clearing, and a col of 0 selects no cell. A strNameInd of 1, 2 or 3 moves focus to ComboS
    ''' (with its text selected), TextRY1 or TextRY2. Other positive values only run the LostFocus
    ''' handler.
    ''' </summary>
    Friend Sub SJyugyo_Show(SS As Integer, row As Integer, col As Integer, Optional strNameInd As Integer = 0)
        Try

            With frmSJyugyo.Instance
                .Show()
                .Focus()
                .ComboS.SelectedIndex = SS
                If row > 0 Then
                    If .grdSJyu.DisplayedRowCount(True) > 0 AndAlso .grdSJyu.RowCount > row Then .grdSJyu.FirstDisplayedScrollingRowIndex = row
                    .grdSJyu.ClearSelection()
                End If
                If strNameInd > 0 Then
                    ' The form's LostFocus handler is called directly, with the form as sender,
                    ' before focus moves to one of its controls.
                    .frmSJyugyo_LostFocus(frmSJyugyo.Instance, New System.EventArgs)
                    Select Case strNameInd
                        Case 1
                            .ComboS.Focus()
                            .ComboS.SelectAll()
                        Case 2
                            .TextRY1.Focus()
                        Case 3
                            .TextRY2.Focus()
                    End Select
                End If
                ' Runs after the scroll and any focus change. An index outside grdSJyu throws into
                ' the empty Catch, which skips the final BringToFront.
                If col > 0 Then .grdSJyu(col, row).Selected = True
                .BringToFront()

            End With
        Catch ex As Exception

        End Try
    End Sub
End Module
