' Draws a day-by-hour grid on Picture1 for the item at index SNo in Sentaku. Each cell gets a fill
' index n from its own option code, narrowed by the class, room, lesson and teacher option tables
' of that item's entries. Cells that match entry positions get a number, and the cell for column
' JCNO-7 gets an outline. The name boxes write edits back into Sentaku and the grid, and they call
' sItteS or sItteJ and raise TesuCNT, ItteCount and gintUpdateFlg before changing stored values.
' Form size and grid column widths are saved to and restored from application settings, scaled by
' 15 and GSngSysFntHRatio.
Option Strict Off
Option Explicit On
Partial Public Class frmSJyugyo
	Inherits System.Windows.Forms.Form
	
    ''' <summary>
    ''' Grid column in use; Picture1_Paint uses JCNO-7 as an index into intNKJH and as the entry
    ''' number to outline.
    ''' </summary>
    Private JCNO As Integer
    ''' <summary>
    ''' Entry (grid row) that TextName is editing; it indexes JName and CRLT.
    ''' </summary>
    Private JNO As Integer
    ''' <summary>
    ''' Index into Sentaku for the item shown; painting stops when it is 0 or less.
    ''' </summary>
    Friend SNo As Integer
	''' <summary>
	''' Cell pitch on each axis, recomputed on every paint from the client size.
	''' </summary>
	Private pYY, pXX As Single    '描画スタート
    ''' <summary>
    ''' When 0, TextName_Leave moves focus on to comboT or to the grid.
    ''' </summary>
    Private GrdFlg As Integer
	Private MouseFlg As Integer

#Region "Windows フォーム デザイナ"

    Public WithEvents grdSJyu As DBDataGridView

#End Region

	''' <summary>
	''' Clears the picture, then builds each cell's n in a fixed order: base code, class, room,
	''' lesson, teacher. Each stage can only rewrite certain values, so reordering the stages
	''' changes the colours.
	''' </summary>
	Public Sub Picture1_Paint(ByVal eventSender As System.Object)
        Dim j As Integer
        Dim i As Integer
        Dim S2, S3, TH, TW As Single
        Dim n As Integer
        Dim m As Integer
        Dim k As Integer
        Dim x As Integer

        Const drawwidth As Single = 2

        Dim gX As Graphics = Nothing
        Try
            ' Raises JCNO to at least 8 so that JCNO-7 is a valid index from 1 up.
            If JCNO <= 7 Then JCNO = 8

            '描画ビットマップをクリア　クリアしないとデータグリッドの内容の描画が消えない

            'クリア
            '切換に対応
            Call FandS.ClsP(Picture1)

            ' The clear comes before the early exits, so an invalid SNo or zero day/hour count
            ' leaves a blank picture; Finally still disposes gX.
            gX = Graphics.FromImage(Picture1.Image)

            If SNo <= 0 Then Exit Sub
            If gintDay = 0 Or gintHour = 0 Then Exit Sub
            If Sentaku(SNo).intCRLTMAX = 0 Then Exit Sub

            ' n is borrowed here as a search key: the intJnum of the current column's entry.
            n = Sentaku(SNo).intNKJH(JCNO - 7).intJnum

            Dim S0, S4 As Integer
            S4 = 0
            S0 = 0
            k = 1
            ' S4 becomes the first and S0 the last of positions 1..32 that share that intJnum. For
            ' example, with values 5,5,7,7,7,9 and n=7, S4=3 and S0=5.
            Do
                If S4 = 0 And n = Sentaku(SNo).intNKJH(k).intJnum Then
                    S4 = k
                    Exit Do
                End If
                k = (k + 1)
            Loop While k <= 32
            k = 32
            Do
                If S0 = 0 And n = Sentaku(SNo).intNKJH(k).intJnum Then
                    S0 = k
                    Exit Do
                End If
                k = (k - 1)
            Loop While k >= 1

            Picture1.Visible = True

            ' Cells are drawn narrower than their pitch, which leaves gaps. With width 700 and
            ' gintDay 6, TW=100 and pXX=114.33, so day 1 starts at x=11.43.
            TW = CSng((Picture1.ClientRectangle.Width) / (gintDay + 1))
            pXX = CSng((Picture1.ClientRectangle.Width) / (gintDay) * 0.98)

            TH = CSng((Picture1.ClientRectangle.Height) / (gintHour + 1))
            pYY = CSng((Picture1.ClientRectangle.Height) / (gintHour) * 0.98)

            For i = 1 To gintDay
                S2 = pXX * (i - 1) + pXX * 0.1
                For j = 1 To gintHour
                    S3 = pYY * (j - 1) + pYY * 0.1

                    Dim BKNo As Integer
                    BKNo = 0 'Eventインデックス０

                    ' Listed option codes collapse to fixed fill indices, and unlisted codes keep
                    ' their raw value as n.
                    n = Sentaku(SNo).iOPT(i, j)

                    Select Case Sentaku(SNo).iOPT(i, j)
                        Case 10, 11, 12, 13
                            n = 1
                        Case 20
                            n = 6
                        Case 21, 22, 23
                            n = 62
                        Case 30
                            n = 3
                        Case 31, 32, 33
                            n = 59
                        Case 40
                            n = 4
                        Case 41, 42, 43
                            n = 60
                        Case 90, 91
                            n = 41
                        Case 99
                            n = 49
                    End Select

                    ' BKNo is the first m whose day/hour pair matches this cell, searched only for
                    ' codes below 90 with nonzero n.
                    If Sentaku(SNo).iOPT(i, j) < 90 And n > 0 And Sentaku(SNo).numMAX > 0 Then
                        For m = 1 To Sentaku(SNo).numMAX
                            If i = Sentaku(SNo).intDnum(m) And j = Sentaku(SNo).intHnum(m) Then
                                BKNo = m
                                Exit For
                            End If
                        Next
                    End If

                    ' A class code of 0, 90 or 99 clears n. The class's per-cell entries then turn
                    ' only n=1 or 9 into 30, 27 or 31, so a cleared cell stays 0.
                    For m = 1 To Sentaku(SNo).intCRLTMAX
                        Select Case Class_Renamed(Sentaku(SNo).CRLT(m).intC).iOPT.iNM(i, j)
                            Case 0, 90, 99
                                n = 0
                        End Select

                        If InClass2020(Sentaku(SNo).CRLT(m).intC).DDHH(i)(j).IntNumZero > 0 Then
                            For k = 1 To InClass2020(Sentaku(SNo).CRLT(m).intC).DDHH(i)(j).IntNumZero
                                Dim r As Integer
                                r = InClass2020(Sentaku(SNo).CRLT(m).intC).DDHH(i)(j).IntNKJH_AR(k).intHOPT
                                Select Case r
                                    Case 20, 21, 22, 23
                                        If n = 1 Or n = 9 Then n = 30
                                    Case 30, 31, 32, 33
                                        If n = 1 Or n = 9 Then n = 27
                                    Case 40, 41, 42, 43
                                        If n = 1 Or n = 9 Then n = 31
                                End Select
                            Next
                        End If
                    Next

                    ' Rooms are checked only for entries that have a room (intR>0).
                    For m = 1 To Sentaku(SNo).intCRLTMAX
                        If Sentaku(SNo).CRLT(m).intR > 0 Then
                            Dim v As Integer
                            v = Room(Sentaku(SNo).CRLT(m).intR).iOPT.iNM(i, j)
                            Select Case v
                                Case 0, 90, 99
                                    n = 0
                            End Select
                        End If
                    Next

                    ' A lesson code of 90, 91 or 99 turns n in 1..49 into 33, which the teacher
                    ' stage below recognises.
                    For m = 1 To Sentaku(SNo).intCRLTMAX
                        Select Case Lesson(Sentaku(SNo).CRLT(m).intL).iOPT.iNM(i, j)
                            Case 0
                                n = 0
                            Case 90, 91, 99
                                If n < 50 And n > 0 Then n = 33
                        End Select
                    Next

                    ' Teachers are checked only for entries whose jFlg has "○" within S4..S0, and
                    ' Exit For makes each entry count once.
                    For m = 1 To Sentaku(SNo).intCRLTMAX

                        For x = S4 To S0
                            ' Only entries whose jFlg has "○" inside S4..S0 have their teacher
                            ' checked, once per entry.
                            If Mid(CStr(Sentaku(SNo).CRLT(m).jFlg), x, 1) = "○" Then
                                If Sentaku(SNo).CRLT(m).intT > 0 Then
                                    Select Case Teach(Sentaku(SNo).CRLT(m).intT).iOPT.iNM(i, j)
                                        Case 0
                                            n = 0
                                        Case 90, 91, 99
                                            ' A blocked teacher gives 49 after a lesson block
                                            ' (n=33). Otherwise it gives 41 unless n is 4 or 60,
                                            ' so even a cleared cell (n=0) becomes 41.
                                            If n = 33 Then
                                                n = 49
                                            ElseIf n <> 4 And n <> 60 Then
                                                n = 41
                                            End If
                                    End Select

                                    ' Later per-cell entries can overwrite earlier ones. A
                                    ' 10-series entry sets 2, and a following 20-series entry
                                    ' turns that 2 into 26.
                                    If InTeach2020(Sentaku(SNo).CRLT(m).intT).DDHH(i)(j).IntNumZero > 0 Then
                                        For k = 1 To InTeach2020(Sentaku(SNo).CRLT(m).intT).DDHH(i)(j).IntNumZero
                                            Select Case InTeach2020(Sentaku(SNo).CRLT(m).intT).DDHH(i)(j).IntNKJH_AR(k).intHOPT
                                                Case 10, 11, 12, 13
                                                    If n = 1 Or n = 9 Or n = 33 Then n = 2
                                                Case 20, 21, 22, 23
                                                    If n = 1 Or n = 2 Or n = 9 Or n = 33 Then n = 26
                                                Case 30, 31, 32, 33
                                                    If n = 1 Or n = 9 Or n = 33 Then n = 27
                                                Case 40, 41, 42, 43
                                                    If n = 1 Or n = 9 Or n = 33 Then n = 28
                                            End Select
                                        Next
                                    End If
                                End If
                                Exit For
                            End If
                        Next
                    Next

                    ' ClsO(n) chooses the fill that PRcaMaker paints into the TW by TH box at
                    ' (S2,S3).
                    Call PRcaMaker(ClsO(n), gX, S2, S3, TW, TH)

                    ' The entry number is written at the cell's top-left, and the current column's
                    ' entry gets an outline of width drawwidth.
                    If BKNo > 0 Then
                        Dim XX, YY As Single
                        XX = S2
                        YY = S3
                        Call GRPDrawstring(CStr(BKNo), gX, Picture1.Font, Picture1.ForeColor, XX, YY)
                        If (JCNO - 7) = BKNo Then
                            Call PRLNMaker(gX, S2, S3, S2 + TW, S3 + TH, RGB(0, 128, 255), drawwidth)
                        End If
                    End If
                Next
            Next

            Picture1.Visible = True
            Picture1.Refresh()

        Catch ex As Exception
        Finally
            ' Any exception is dropped by the empty Catch, and gX is disposed on every path.
            If gX IsNot Nothing Then gX.Dispose()
        End Try

    End Sub
	
	''' <summary>
	''' Enter commits the edit at once by calling the Leave handler directly, without waiting for
	''' focus to move.
	''' </summary>
	Private Sub TextName_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TextName.KeyPress
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
		
		If KeyAscii = 13 Then
			TextName_Leave(TextName, New System.EventArgs())
		End If
	End Sub
	
	Private Sub TextName_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TextName.KeyUp
		Dim KeyCode As Integer = eventArgs.KeyValue
		
        Select Case KeyCode
            Case 13
            Case 27
                ' Escape puts back the stored name, so the Leave call that follows finds no change
                ' to save.
                TextName.Text = Trim(Sentaku(SNo).JName(JNO))
                Call TextName_Leave(TextName, New System.EventArgs())
            Case 34
                KeyCode = 39
			Case -32408
                KeyCode = -32410
        End Select
		
		If KeyCode = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	Private Sub TextName_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextName.Leave
		
        Dim j, i As Integer
        Dim tJNO As Integer
        Dim Tes As Integer
        Dim FFLG As Integer

		' Nothing is saved until sFin is True.
		If sFin = False Then
			Exit Sub
		End If
		tJNO = 0

        Try
            ' Editing a row past the current count grows intCRLTMAX to JNO. sItteS is called on
            ' the whole item, and tJNO=1 stops the per-row sItteJ call below.
            If JNO > Sentaku(SNo).intCRLTMAX Then
                TesuCNT = TesuCNT + 1 : ItteCount = ItteCount + 1
                tJNO = 1 : gintUpdateFlg = 1
                Call sItteS(SNo)

                If JNO > Sentaku(SNo).intCRLTMAX Then
                    FFLG = Sentaku(SNo).intCRLTMAX
                    Sentaku(SNo).intCRLTMAX = JNO
                    ' New rows get "○" at positions 1..numMAX of jFlg.
                    For i = FFLG + 1 To Sentaku(SNo).intCRLTMAX
                        For j = 1 To Sentaku(SNo).numMAX
                            Mid(Sentaku(SNo).CRLT(i).jFlg, j, 1) = "○"
                        Next
                    Next
                End If
            End If

            ' The three name fields hold the text after fstrCRcut and Trim, while grid column 1
            ' gets only the trimmed text.
            If Trim(TextName.Text) <> Trim(Sentaku(SNo).JName(JNO)) Then
                If tJNO = 0 Then
                    TesuCNT = TesuCNT + 1 : ItteCount = ItteCount + 1 : gintUpdateFlg = 1
                    Call sItteJ(JNO)
                End If
                Sentaku(SNo).JName(JNO) = Trim(fstrCRcut((TextName.Text), 0))
                Sentaku(SNo).JName1(JNO) = Trim(fstrCRcut((TextName.Text), 0))
                Sentaku(SNo).JName2(JNO) = Trim(fstrCRcut((TextName.Text), 0))
                Tes = JNO
                grdSJyu.Item(1, JNO).Value = Trim(TextName.Text)
            End If

            TextName.Visible = False

            ' Tes equals JNO only when the name changed. In that case, if the row has no teacher
            ' and GrdFlg is 0, comboT is placed over column 2 of that row and preset to the
            ' previous row's teacher.
            If Sentaku(SNo).CRLT(JNO).intT = 0 And GrdFlg = 0 And JNO = Tes Then
                comboT.Top = grdSJyu.Top + grdSJyu.GetCellDisplayRectangle(2, JNO, False).Top
                comboT.Left = grdSJyu.Left + grdSJyu.GetCellDisplayRectangle(2, JNO, False).Left
                comboT.Visible = True
                If JNO > 1 Then
                    If Sentaku(SNo).CRLT(JNO - 1).intT > 0 Then comboT.SelectedIndex = Sentaku(SNo).CRLT(JNO - 1).intT
                Else
                    If Sentaku(SNo).CRLT(JNO).intT > 0 Then comboT.SelectedIndex = Sentaku(SNo).CRLT(JNO).intT
                End If
                comboT.Focus()
            Else
                If GrdFlg = 0 Then grdSJyu.Focus()
            End If
            Call SenPrepare()

        Catch ERR1 As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Each value is stored as size times 15 times GSngSysFntHRatio. COLW00 is always written as 0,
    ''' and columns 0 and 7 are not read from the grid.
    ''' </summary>
    Private Sub sSaveRegS()

        SaveSetting("ideaAI2026T", "SSIZE", "MeW", CStr(15 * (Width * GSngSysFntHRatio)))
        SaveSetting("ideaAI2026T", "SSIZE", "MeH", CStr(15 * (Height * GSngSysFntHRatio)))
        SaveSetting("ideaAI2026T", "SSIZE", "COLW00", CStr(0))
        SaveSetting("ideaAI2026T", "SSIZE", "COLW01", CStr(15 * (grdSJyu.Columns(1).Width * GSngSysFntHRatio)))
        SaveSetting("ideaAI2026T", "SSIZE", "COLW02", CStr(15 * (grdSJyu.Columns(2).Width * GSngSysFntHRatio)))
        SaveSetting("ideaAI2026T", "SSIZE", "COLW03", CStr(15 * (grdSJyu.Columns(3).Width * GSngSysFntHRatio)))
        SaveSetting("ideaAI2026T", "SSIZE", "COLW04", CStr(15 * (grdSJyu.Columns(4).Width * GSngSysFntHRatio)))
        SaveSetting("ideaAI2026T", "SSIZE", "COLW05", CStr(15 * (grdSJyu.Columns(5).Width * GSngSysFntHRatio)))
        SaveSetting("ideaAI2026T", "SSIZE", "COLW06", CStr(15 * (grdSJyu.Columns(6).Width * GSngSysFntHRatio)))

        For i As Integer = 8 To 39
            SaveSetting("ideaAI2026T", "SSIZE", "COLW" + String.Format("{0:00}", i), CStr(15 * (grdSJyu.Columns(i).Width * GSngSysFntHRatio)))
        Next

    End Sub

    Private Sub sGetRegS()
        ' This reverses the save scaling: with a ratio of 1, a stored "9000" gives width 600.
        ' Widths under 7900/15 fall back to 527.
        Me.Width = 1 / 15 * CSng(GetSetting("ideaAI2026T", "SSIZE", "MeW", CStr(7900))) / GSngSysFntHRatio
        If 15 * Me.Width < 7900 Then Me.Width = 527
        Me.Height = 1 / 15 * CSng(GetSetting("ideaAI2026T", "SSIZE", "MeH", CStr(15 * Me.Height))) / GSngSysFntHRatio
        If 15 * Me.Height < 4000 / GSngSysFntHRatio Then Me.Height = 380.0 / GSngSysFntHRatio

        grdSJyu.Columns(0).Visible = False
        grdSJyu.Columns(1).Width = 1 / 15 * CSng(GetSetting("ideaAI2026T", "SSIZE", "COLW01", CStr(980))) / GSngSysFntHRatio
        grdSJyu.Columns(2).Width = 1 / 15 * CSng(GetSetting("ideaAI2026T", "SSIZE", "COLW02", CStr(1080))) / GSngSysFntHRatio
        grdSJyu.Columns(3).Width = 1 / 15 * CSng(GetSetting("ideaAI2026T", "SSIZE", "COLW03", CStr(1080))) / GSngSysFntHRatio
        grdSJyu.Columns(4).Width = 1 / 15 * CSng(GetSetting("ideaAI2026T", "SSIZE", "COLW04", CStr(900))) / GSngSysFntHRatio
        grdSJyu.Columns(5).Width = 1 / 15 * CSng(GetSetting("ideaAI2026T", "SSIZE", "COLW05", CStr(900))) / GSngSysFntHRatio
        grdSJyu.Columns(6).Width = 1 / 15 * CSng(GetSetting("ideaAI2026T", "SSIZE", "COLW06", CStr(460))) / GSngSysFntHRatio

        ' Columns 8..39 must be 23..60 units divided by the ratio; otherwise they reset to 23. The
        ' default 250 gives 16.7, so it also becomes 23.
        For i As Integer = 8 To 39
            grdSJyu.Columns(i).Width = 1 / 15 * CSng(GetSetting("ideaAI2026T", "SSIZE", "COLW" + String.Format("{0:00}", i), CStr(250))) / GSngSysFntHRatio
            If grdSJyu.Columns(i).Width < 23 / GSngSysFntHRatio Or grdSJyu.Columns(i).Width > 60 / GSngSysFntHRatio Then grdSJyu.Columns(i).Width = 23 / GSngSysFntHRatio
        Next


    End Sub

    Private Sub TextRY1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TextRY1.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)

        ' Enter sets KeyAscii to 0, so the key is marked Handled and no character reaches the box.
        If KeyAscii = 13 Then
            KeyAscii = 0
            TextRY1_Leave(TextRY1, New System.EventArgs())
        ElseIf KeyAscii = 27 Then
            TextRY1.Text = Sentaku(SNo).strName1
            TextRY1_Leave(TextRY1, New System.EventArgs())
        ElseIf KeyAscii = 34 Then
            KeyAscii = 39
        ElseIf KeyAscii = -32408 Then
            KeyAscii = -32410
        End If

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Focus always moves on to TextRY2, whether or not the name changed.
    ''' </summary>
    Private Sub TextRY1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextRY1.Leave
        ' The trimmed text is compared and stored. The snapshot is taken before the change so
        ' undo gets the old name.
        If Trim(TextRY1.Text) <> Sentaku(SNo).strName1 Then
            TesuCNT = TesuCNT + 1 : ItteCount = ItteCount + 1
            gintUpdateFlg = 1
            Call sItteS(SNo)
            Sentaku(SNo).strName1 = Trim(TextRY1.Text)
        End If
        TextRY2.Focus()
    End Sub

    Private Sub TextRY2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TextRY2.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)

        If KeyAscii = 13 Then
            KeyAscii = 0
            TextRY2_Leave(TextRY2, New System.EventArgs())
        ElseIf KeyAscii = 27 Then
            TextRY2.Text = Sentaku(SNo).strName2
            TextRY2_Leave(TextRY2, New System.EventArgs())
        ElseIf KeyAscii = 34 Then
            KeyAscii = 39
        ElseIf KeyAscii = -32408 Then
            KeyAscii = -32410
        End If

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub TextRY2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextRY2.Leave
        ' Same commit rule as TextRY1, but focus is left where it is.
        If Trim(TextRY2.Text) <> Sentaku(SNo).strName2 Then
            TesuCNT = TesuCNT + 1 : ItteCount = ItteCount + 1
            gintUpdateFlg = 1
            Call sItteS(SNo)
            Sentaku(SNo).strName2 = Trim(TextRY2.Text)
        End If
    End Sub

End Class
