' Partial form class that edits the rows of the shared working record wkSENTAKU through the grid
' grdSJyu, with drop-down combos laid over grid cells for picking a class (comboC) and a lesson
' (comboL). The Instance property hands out one shared form object. subSJCount fills the teacher
' and class labels for a row from fTJcheck and fCJcheck. The grid routines size grdSJyu from
' wkSENTAKU.intCRLTMAX and blank column 0. The combo KeyUp and Leave handlers work on the current
' row JNO: they write the choice into wkSENTAKU.CRLT(JNO), report the old and new value to
' sSchangeOnlyAdd, copy the names into the grid, hide the combo and repaint under the
' PreventDoublePainted guard, acting only while sFin is True.
Partial Public Class FrmSJyuAdd
    Inherits System.Windows.Forms.Form

    Public WithEvents TableLayoutPanel1 As TableLayoutPanel
    Public WithEvents Panel1 As Panel
    Public WithEvents TextRY1 As REMOVEcrlfTextBox
    Public WithEvents ComboZ As ComboBox
    Public WithEvents Command1 As Button
    Public WithEvents CommandAdd As Button
    Public WithEvents ComboN As ComboBox
    Public WithEvents PopSJaddCelCOPY As ToolStripMenuItem
    Public WithEvents PopSJaddCelPASTE As ToolStripMenuItem
    Public WithEvents Command12 As Button

    ''' <summary>
    ''' Creates the form on first use and again after it has been disposed, so callers never get a
    ''' disposed window back; until then every call returns the same object.
    ''' </summary>
    Public Shared ReadOnly Property Instance() As FrmSJyuAdd
        Get
            If _instance Is Nothing OrElse _instance.IsDisposed Then
                _instance = New FrmSJyuAdd()
            End If
            Return _instance
        End Get
    End Property



    ''' <summary>
    ''' Shows the teacher (intT) and class (intC) of row JJ in the labels. The count labels show the
    ''' done and total values as they stand after the check calls, so a row with tdoneV = 3 and
    ''' tnumV = 5 displays "3 / 5".
    ''' </summary>
    Public Sub subSJCount(ByRef JJ As Integer) 'ラベルの表示

        Dim ii As Integer = wkSENTAKU.CRLT(JJ).intC
        Dim tteach As Integer = wkSENTAKU.CRLT(JJ).intT
        Dim ittbase As Integer = wkSENTAKU.numMAX

        Dim tnumV, tdoneV, tnumH, tdoneH, tCHval As Integer
        Dim inumV, idoneV, inumH, idoneH, iCHval As Integer

        '横エラーは出さない
        '64 が1個でも0未満は黙ってればいい
        If fTJcheck(tteach, tnumH, tdoneV, tnumV, tdoneH, tCHval) > 0 AndAlso Not (tCHval = 1) Then
            _lblT_0.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF)
        Else
            _lblT_0.ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
        End If
        ' Teach is indexed only inside 1 to gintTeach; a zero or out-of-range teacher index leaves
        ' the label empty instead of reading outside the list.
        If tteach <= gintTeach And tteach > 0 Then
            _lblT_0.Text = Trim(Teach(tteach).strName) & "先生の授業"
        Else
            _lblT_0.Text = ""
        End If
        _lblT_1.Text = CStr(tdoneV) & " / " & CStr(tnumV)

        '64 が1個でも0未満は黙ってればいい
        If fCJcheck(ii, inumH, idoneV, inumV, iCHval) > 0 Then
            'レイアウト
            _lblC_0.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF)
        Else
            _lblC_0.ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
        End If
        ' The same bounds rule for the class: only 1 to gintClass is looked up in Class_Renamed,
        ' and any other value blanks the label.
        If ii <= gintClass And ii > 0 Then
            _lblC_0.Text = Trim(Class_Renamed(ii).strName) & " の授業"
        Else
            _lblC_0.Text = ""
        End If
        _lblC_1.Text = CStr(idoneV) & " / " & CStr(inumV)

    End Sub

#Region "Grid"
    ''' <summary>
    ''' Sizes the grid to intCRLTMAX + 2 rows, capped at 51. For example, intCRLTMAX = 10 gives 12
    ''' rows (0 to 11), and 49 or more gives 51. Column 0 is then blanked from row 1 down, leaving
    ''' row 0 as it is.
    ''' </summary>
    Public Sub grdSJyu_INS()
        If wkSENTAKU.intCRLTMAX < 50 Then
            grdSJyu.RowCount = wkSENTAKU.intCRLTMAX + 2
        Else
            grdSJyu.RowCount = 51
        End If

        Dim i As Integer
        For i = 1 To grdSJyu.RowCount - 1
            grdSJyu.Item(0, i).Value = ""
        Next i

    End Sub

    ''' <summary>
    ''' Setting RowCount to 1 first drops every old row. The grid only grows back to intCRLTMAX + 2
    ''' rows, with no cap, when SNo &gt; 0. Any exception is ignored, so the layout is always
    ''' resumed and the grid shown again.
    ''' </summary>
    Public Sub grdSJyu_DEL()
        Dim i, j As Integer
        Try
            grdSJyu.SuspendLayout()
            If wkSENTAKU.numMAX > 0 Then
            End If
            grdSJyu.RowCount = 1
            If SNo > 0 Then
                grdSJyu.RowCount = wkSENTAKU.intCRLTMAX + 2
            End If

            For i = 1 To grdSJyu.RowCount - 1
                grdSJyu.Item(0, i).Value = ""
            Next i

        Catch ex As Exception
        End Try
        grdSJyu.ResumeLayout()
        grdSJyu.Visible = True
    End Sub

    ''' <summary>
    ''' Like grdSJyu_DEL but with no SNo test and no cap. The selection is cleared before the rows
    ''' are rebuilt.
    ''' </summary>
    Public Sub grdSJyu_ALL() '表示　の　み
        Dim i, j As Integer
        grdSJyu.SuspendLayout()
        grdSJyu.ClearSelection()
        grdSJyu.RowCount = 1
        grdSJyu.RowCount = wkSENTAKU.intCRLTMAX + 2
        For i = 1 To grdSJyu.RowCount - 1
            grdSJyu.Item(0, i).Value = ""
        Next i
        grdSJyu.ResumeLayout()


    End Sub
#End Region

    ''' <summary>
    ''' Refills both combos while they are disabled, then shows and enables them.
    ''' </summary>
    Public Sub SentakuCHG()

        Try
            ComboS.Enabled = False
            ComboS.Items.Clear()
            ComboS.Items.Insert(0, "")
            ' Index 0 is a blank entry, so each item's index equals its Sentaku index (1 to
            ' gintSJyugyo).
            For i As Integer = 1 To gintSJyugyo
                ComboS.Items.Insert(i, Trim(Sentaku(i).strName))
            Next i

            ComboZ.Enabled = False
            ComboZ.Items.Clear()
            ComboZ.Items.Insert(0, "")
            ' ComboZ items are inserted at fixed positions 0 to 14, so the selected index works as
            ' the type code.
            ComboZ.Items.Insert(1, "同時展開")
            ComboZ.Items.Insert(2, "男女別展開")
            ComboZ.Items.Insert(3, "ＴＴ(ﾁｰﾑﾃｨｰﾁﾝｸﾞ)")
            ComboZ.Items.Insert(4, "少人数指導")
            ComboZ.Items.Insert(5, "習熟度別")
            ComboZ.Items.Insert(6, "選択")
            ComboZ.Items.Insert(7, "合同")
            ComboZ.Items.Insert(8, "総合")
            ComboZ.Items.Insert(9, "実習")
            '講座
            ComboZ.Items.Insert(10, "抱き合わせ")

            '検討('h24.05.28
            '要望
            ComboZ.Items.Insert(11, "会議")
            ComboZ.Items.Insert(12, "研修")
            ComboZ.Items.Insert(13, "行事")
            ComboZ.Items.Insert(14, "その他")
            ComboS.Visible = True
            ComboZ.Visible = True

            ComboS.Enabled = True
            ComboZ.Enabled = True

        Catch ex As Exception

        End Try

    End Sub

#Region "Leavecomboなど"
    ''' <summary>
    ''' Enter commits through comboC_Leave. Escape first puts SelectedIndex back to the stored intC,
    ''' so the Leave handler sees no change and only hides the combo. In both cases KeyCode becomes
    ''' 0, which marks the key as handled.
    ''' </summary>
    Private Sub comboC_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles comboC.KeyUp
        Dim KeyCode As Integer = eventArgs.KeyValue
        Select Case KeyCode
            Case System.Windows.Forms.Keys.Enter
                KeyCode = 0
                Call comboC_Leave(comboC, New System.EventArgs())
            Case System.Windows.Forms.Keys.Escape
                comboC.SelectedIndex = wkSENTAKU.CRLT(JNO).intC
                KeyCode = 0
                Call comboC_Leave(comboC, New System.EventArgs())
        End Select
        If KeyCode = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Does nothing until sFin is True. Only a changed selection updates the data; the combo is
    ''' always hidden and the grid refreshed.
    ''' </summary>
    Private Sub comboC_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comboC.Leave
        If sFin = False Then Exit Sub
        Try
            Dim i As Integer
            Dim tmpC As Integer
            Dim tmpR As Integer
            If comboC.SelectedIndex <> wkSENTAKU.CRLT(JNO).intC Then
                isEdited = True

                ' The old class is saved before sSchangeOnlyAdd runs. That call gets code 1
                ' (class), the old index, the new index and the row.
                tmpC = wkSENTAKU.CRLT(JNO).intC
                tmpR = wkSENTAKU.CRLT(JNO).intR
                Call sSchangeOnlyAdd(wkSENTAKU, 1, wkSENTAKU.CRLT(JNO).intC, comboC.SelectedIndex, JNO)

                ' Choosing a class on a row past the last filled row extends intCRLTMAX to that
                ' row. The loop starts after the old last row and marks positions 1 to numMAX of jFlg
                ' with "○". The Mid statement never lengthens a string, so jFlg must already be at
                ' least numMAX characters long.
                If JNO > wkSENTAKU.intCRLTMAX Then
                    Dim tempcrltmax As Integer
                    tempcrltmax = wkSENTAKU.intCRLTMAX
                    wkSENTAKU.intCRLTMAX = JNO

                    For i = tempcrltmax + 1 To wkSENTAKU.intCRLTMAX
                        For k As Integer = 1 To wkSENTAKU.numMAX
                            Mid(wkSENTAKU.CRLT(i).jFlg, k, 1) = "○"
                        Next k
                    Next i
                End If
                ' A SelectedIndex of -1 (nothing chosen) changes no data.
                If comboC.SelectedIndex >= 0 Then
                    wkSENTAKU.CRLT(JNO).intC = comboC.SelectedIndex
                    ' The room follows the class only when it still matches the old class: same
                    ' index, same name, or no room set. A room chosen on its own is kept.
                    If wkSENTAKU.CRLT(JNO).intR = tmpC Or Trim(Room(wkSENTAKU.CRLT(JNO).intR).strName) = Trim(Class_Renamed(tmpC).strName) Or wkSENTAKU.CRLT(JNO).intR = 0 Then
                        Dim ii As Integer = 0
                        ' Finds the first room whose trimmed name equals the new class name. For
                        ' example, if class 3 is "1-A" and room 7 is "1-A", intR becomes 7.
                        For k As Integer = 1 To gintRoom
                            If Trim(Class_Renamed(wkSENTAKU.CRLT(JNO).intC).strName) = Trim(Room(k).strName) Then
                                ii = k
                                Exit For
                            End If
                        Next k
                        ' With no name match, the class index is reused as the room index if it is
                        ' within gintRoom; otherwise intR is set to 0.
                        If ii = 0 And wkSENTAKU.CRLT(JNO).intC <= gintRoom Then
                            ii = wkSENTAKU.CRLT(JNO).intC
                        End If
                        wkSENTAKU.CRLT(JNO).intR = ii
                        '2015/03/19
                        If JNO < grdSJyu.RowCount Then

                        End If
                        grdSJyu.Item(5, JNO).Value = Trim(Room(wkSENTAKU.CRLT(JNO).intR).strName)
                    End If
                    If JNO < grdSJyu.RowCount Then

                    End If
                    ' Column 4 shows the class name, column 5 the room name, and column 3 the
                    ' lesson name.
                    grdSJyu.Item(4, JNO).Value = Trim(FandS.CMBGetItemString(comboC, comboC.SelectedIndex))
                End If
            End If
            comboC.Visible = False

            ' JNO cancels out on both sides, so the test is FirstDisplayedScrollingRowIndex < 3.
            ' With the window in Normal state and at least one row shown, the grid scrolls down
            ' one row.
            If JNO - grdSJyu.FirstDisplayedScrollingRowIndex > JNO - 3 And WindowState = FormWindowState.Normal Then
                If grdSJyu.DisplayedRowCount(True) > 0 Then
                    grdSJyu.FirstDisplayedScrollingRowIndex += 1
                End If
            End If
            grdSJyu.Focus()
            If i < grdSJyu.RowCount Then

            End If
            For i = 1 To grdSJyu.RowCount - 1
                grdSJyu.Item(0, i).Value = ""
            Next i
            ' The flag is set while the two paint routines run, so a repaint set off from inside
            ' them does not start another full repaint.
            If PreventDoublePainted = False Then
                PreventDoublePainted = True
                Call sfrmPaintALLnMe(Me, False)
                Call FrmSJyuAdd_Paint(Me)
                PreventDoublePainted = False
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Same keys as comboC_KeyUp, but Escape restores the stored lesson index intL.
    ''' </summary>
    Private Sub ComboL_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles comboL.KeyUp
        Dim KeyCode As Integer = eventArgs.KeyValue
        Select Case KeyCode
            Case System.Windows.Forms.Keys.Enter
                KeyCode = 0
                Call ComboL_Leave(comboL, New System.EventArgs())
            Case System.Windows.Forms.Keys.Escape
                comboL.SelectedIndex = wkSENTAKU.CRLT(JNO).intL
                KeyCode = 0
                Call ComboL_Leave(comboL, New System.EventArgs())
        End Select
        If KeyCode = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Unlike the class combo, a change counts here only when SelectedIndex &gt;= 0. The change is
    ''' reported with code 3 (lesson).
    ''' </summary>
    Private Sub ComboL_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comboL.Leave
        If sFin = False Then Exit Sub
        Try
            Dim i As Integer
            Dim row As Integer
            If comboL.SelectedIndex <> wkSENTAKU.CRLT(JNO).intL And comboL.SelectedIndex >= 0 Then
                isEdited = True
                Call sSchangeOnlyAdd(wkSENTAKU, 3, wkSENTAKU.CRLT(JNO).intL, comboL.SelectedIndex, JNO)

                If JNO > wkSENTAKU.intCRLTMAX Then
                    Dim tempcrltmax As Integer
                    tempcrltmax = wkSENTAKU.intCRLTMAX
                    wkSENTAKU.intCRLTMAX = JNO

                    For row = tempcrltmax + 1 To wkSENTAKU.intCRLTMAX
                        For k As Integer = 1 To wkSENTAKU.numMAX
                            Mid(wkSENTAKU.CRLT(row).jFlg, k, 1) = "○"
                        Next k
                    Next row
                End If
                If comboL.SelectedIndex >= 0 Then
                    wkSENTAKU.CRLT(JNO).intL = comboL.SelectedIndex
                    ' A lesson with a default room (intRoom > 0) sets the row's room and its grid
                    ' cell. Otherwise the current room stays.
                    If Lesson(comboL.SelectedIndex).intRoom > 0 Then
                        wkSENTAKU.CRLT(JNO).intR = Lesson(comboL.SelectedIndex).intRoom
                        If JNO < grdSJyu.RowCount Then

                        End If
                        grdSJyu.Item(5, JNO).Value = Trim(Room(wkSENTAKU.CRLT(JNO).intR).strName)
                    End If
                    If JNO < grdSJyu.RowCount Then

                    End If
                    grdSJyu.Item(3, JNO).Value = Trim(FandS.CMBGetItemString(comboL, comboL.SelectedIndex))
                End If
            End If
            comboL.Visible = False

            ' In the branch below, comboC is placed over the row's column 4 cell; the cell
            ' rectangle is relative to the grid, so the grid's Top and Left are added. The class
            ' can then be picked next.
            If wkSENTAKU.CRLT(JNO).intC = 0 And GrdFlg = 0 And i = JNO Then
                If i < grdSJyu.RowCount Then
                End If
                comboC.Top = grdSJyu.Top + grdSJyu.GetCellDisplayRectangle(4, JNO, False).Top
                comboC.Left = grdSJyu.Left + grdSJyu.GetCellDisplayRectangle(4, JNO, False).Left
                comboC.Visible = True
                If wkSENTAKU.CRLT(JNO).intC > 0 Then
                    comboC.SelectedIndex = wkSENTAKU.CRLT(JNO).intC
                End If
                comboC.Focus()
            Else
                ' When GrdFlg is not 0, focus is left where it is.
                If GrdFlg = 0 Then
                    grdSJyu.Focus()
                End If
                If i < grdSJyu.RowCount Then

                End If
            End If
            For row = 1 To grdSJyu.RowCount - 1
                grdSJyu.Item(0, row).Value = ""
            Next row
            ' Same repaint guard as in comboC_Leave, but the form's own paint runs before
            ' sfrmPaintALLnMe here.
            If PreventDoublePainted = False Then
                PreventDoublePainted = True
                Call FrmSJyuAdd_Paint(Me)
                Call sfrmPaintALLnMe(Me, False)
                PreventDoublePainted = False
            End If
        Catch ex As Exception
        End Try
    End Sub
#End Region

End Class
