' Shows a paged grid of small timetable thumbnails, one per entry of TenatblVI, where each entry
' is drawn as a class, room, teacher or subject grid of days by hours. frmJohoV_Paint works out
' how many thumbnails fit (XX columns by yy rows, Pcount per page) from the form size and
' ViewXpV/ViewYpV. It then rebuilds the four picture arrays, places a box for each entry on the
' current page and calls the matching PictureN_Paint to draw it. Afterwards it adds the boxes to
' the form and wires their double-click handlers, which open or raise the detail form for that
' number in the MDI parent. The paging and zoom buttons and Resize all end in frmJohoV_Paint, and
' closing saves the sizes and sets XX to 0 so later paint calls return at once.
Imports System.ComponentModel
Partial Public Class frmJohoV
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Columns of thumbnails that fit across the form. It doubles as a gate: while it is 0 (before
    ''' Load computes it, or after FormClosing resets it) frmJohoV_Paint exits at its first test.
    ''' </summary>
    Dim XX As Integer
    ''' <summary>
    ''' Thumbnails per page (XX * yy), also the step by which CurPoint moves when paging.
    ''' </summary>
    Dim Pcount As Integer
    Dim yy As Integer

    ''' <summary>
    ''' 1-based index into TenatblVI of the first thumbnail on the current page; frmJohoV_Paint
    ''' snaps it to a page boundary.
    ''' </summary>
    Dim CurPoint As Integer
    Dim modeFLG As Integer
    Dim updateFLG As Integer
    Dim popupMODE As Integer

    ''' <summary>
    ''' Scale per day/hour cell, also used as the caption font size. The zoom buttons step it and
    ''' rebuild ViewXpV/ViewYpV from it, and frmJohoV_Paint derives it back from those two values.
    ''' </summary>
    Dim fonSZ As Single
    ''' <summary>
    ''' fonSZ + 1; fonSZW * 1.333 is the height in pixels of the caption band kept above the
    ''' day/hour grid.
    ''' </summary>
    Dim fonSZW As Single

    ''' <summary>
    ''' pX/pY are the drawn size of one slot (80% of the cell), and pXX/pYY are the pitch between
    ''' slots, all in pixels and set in frmJohoV_Paint.
    ''' </summary>
    Dim pX As Single
    Dim pY As Single
    Dim pXX As Single
    Dim pYY As Single

    Dim busy As Integer

    ''' <summary>
    ''' Indexed by the class, room, teacher or subject number (crltNumV), which is also stored in
    ''' each box's Tag. The paint and double-click handlers use that Tag to find their record.
    ''' </summary>
    Public Picture1() As PictureBox
    Public Picture2() As PictureBox
    Public Picture3() As PictureBox
    Public Picture4() As PictureBox

    Private Shared _instance As frmJohoV
    ''' <summary>
    ''' Hands out one shared form and builds a new one once the old one has been disposed, so
    ''' callers after a close get a fresh form.
    ''' </summary>
    Public Shared ReadOnly Property Instance As frmJohoV
        Get
            If _instance Is Nothing OrElse _instance.IsDisposed Then
                _instance = New frmJohoV
            End If

            Return _instance
        End Get
    End Property            ' Instance プロパティは、このフォームのデフォルト インスタンスの値を返します

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        ' Errors raised while closing (for example from the FormClosing handler) are ignored.
        On Error Resume Next
        Me.Close()
    End Sub

    ''' <summary>
    ''' Tag selects the action: 0 next page, 1 previous page, 2 zoom in, 3 zoom out. Each change is
    ''' followed by a full repaint and a DoEvents so the new layout shows at once.
    ''' </summary>
    Public Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Command3_3.Click, _Command3_2.Click

        Select Case CInt(eventSender.Tag)
            Case 0
                ' Forward paging is bounded by gintTeach. With CurPoint 1, Pcount 6 and gintTeach
                ' 10, one click moves to 7; a second click is refused because 13 > 10.
                If CurPoint + Pcount <= gintTeach Then
                    CurPoint = CurPoint + Pcount
                    Me.frmJohoV_Paint(Me)
                    Application.DoEvents()
                End If
            Case 1
                If CurPoint > 1 Then
                    ' Going back may overshoot below 1, for example 4 - 6 = -2, so it is clamped
                    ' to 1.
                    CurPoint = CurPoint - Pcount
                    If CurPoint < 1 Then CurPoint = 1
                    Me.frmJohoV_Paint(Me)
                    Application.DoEvents()
                End If
            Case 3
                ' Zoom out stops at fonSZ 2. The sizes are rebuilt as 20 units per cell, with one
                ' extra row of 20 * fonSZ for the caption: gintDay 5, gintHour 6 and fonSZ 3 give
                ' ViewXpV 300 and ViewYpV 420.
                If fonSZ > 2 Then
                    fonSZ = fonSZ - 1
                    ViewXpV = gintDay * 20 * fonSZ
                    ViewYpV = gintHour * 20 * fonSZ + 20 * fonSZ

                    Me.frmJohoV_Paint(Me)
                    Application.DoEvents()
                End If
            Case 2
                ' Zoom in is allowed while the width one step larger (each step adds gintDay * 20)
                ' would still be less than the MDI parent's width times 15.
                If ViewXpV + gintDay * 20 < 15 * mdi2020.Instance.Width Then
                    fonSZ = fonSZ + 1
                    ViewXpV = gintDay * 20 * fonSZ
                    ViewYpV = gintHour * 20 * fonSZ + 20 * fonSZ

                    Me.frmJohoV_Paint(Me)
                    Application.DoEvents()
                End If
        End Select

    End Sub

    Private Sub frmJohoV_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' Builds the Command3 control array from the two designer buttons at indices 2 and 3.
        ' Indices 0 and 1 stay empty.
        ReDim Command3(3)
        Command3(2) = _Command3_2
        Command3(3) = _Command3_3
        ' Starts each array empty; PictureBoxARM then fills them, and the ForEach calls at the end
        ' of Load add every resulting box that has an Image.
        ReDim Picture1(-1)
        ReDim Picture2(-1)
        ReDim Picture3(-1)
        ReDim Picture4(-1)

        PictureBoxARM(Picture1, TenatblVICnt, True)
        PictureBoxARM(Picture2, TenatblVICnt, True)
        PictureBoxARM(Picture3, TenatblVICnt, True)
        PictureBoxARM(Picture4, TenatblVICnt, True)

        ' The form stays disabled while its size and the grid counts are set up.
        Me.Enabled = False


        Dim i As Integer

        modeFLG = 0
        CurPoint = 1
        If gintUsers = 1 Then
            ' The button that switches to frmTenav3 is hidden when gintUsers is 1.
            Command2.Visible = False
        Else
            Command2.Visible = True
        End If

        ' ViewXFV is 0 when no window size was saved. In that case a default of 6400 x 5120 stored
        ' units is used; otherwise the saved size is restored. FormClosing stores 15 * Width *
        ' GSngSysFntHRatio, so the division here undoes that exactly.
        If ViewXFV = 0 Then
            Me.Width = 6400 / 15 / GSngSysFntHRatio
            Me.Height = 5120 / 15 / GSngSysFntHRatio
        Else
            Me.Width = 1 / 15 * ViewXFV / GSngSysFntHRatio
            Me.Height = 1 / 15 * ViewYFV / GSngSysFntHRatio
        End If

        Me.Top = 3405 / 15
        Me.Left = 0

        ' Default thumbnail is 200 per day wide and 200 per hour plus 200 for the caption tall.
        ' frmJohoV_Paint then derives fonSZ 10 from these values.
        If ViewXpV = 0 Then
            ViewXpV = 200 * gintDay
            ViewYpV = 200 * gintHour + 200
        End If

        ' Columns = floor((form width * 15 - side margin) / (thumbnail width + 5% gap)). For
        ' example, Width 427 and ratio 1 give 6405 - 60 = 6345; with ViewXpV 1000 that is 6345 /
        ' 1050, so 6 columns. Rows work the same way with 820 reserved for the buttons above.
        XX = Int((15 * Me.Width - 60 / GSngSysFntHRatio) / (ViewXpV * 1.05))
        yy = Int((15 * Me.Height - 820 / GSngSysFntHRatio) / (ViewYpV * 1.05))
        ' If not even one thumbnail fits, the form is widened (or made taller) to hold exactly
        ' one, and the count is forced to 1 so Pcount is never 0.
        If XX = 0 Then
            Me.Width = 1 / 15 * (ViewXpV * 1.05) / GSngSysFntHRatio
            XX = 1
        End If

        If yy = 0 Then
            Me.Height = 1 / 15 * ((ViewYpV * 1.05) + 822) / GSngSysFntHRatio
            yy = 1
        End If

        Pcount = XX * yy

        Me.Enabled = True

        Array.ForEach(Picture1, Sub(pbox) If (pbox.Image IsNot Nothing) Then Me.Controls.Add(pbox))
        Array.ForEach(Picture2, Sub(pbox) If (pbox.Image IsNot Nothing) Then Me.Controls.Add(pbox))
        Array.ForEach(Picture3, Sub(pbox) If (pbox.Image IsNot Nothing) Then Me.Controls.Add(pbox))
        Array.ForEach(Picture4, Sub(pbox) If (pbox.Image IsNot Nothing) Then Me.Controls.Add(pbox))

    End Sub

    ''' <summary>
    ''' Rebuilds the whole visible page on each call. It is called from Resize and the Command3
    ''' buttons rather than from the WinForms Paint event. Minimized windows are skipped because
    ''' their tiny size would give XX 0 and trigger the grow-to-fit branch.
    ''' </summary>
    Public Sub frmJohoV_Paint(ByVal eventSender As System.Object)


        If XX = 0 Or Me.WindowState = FormWindowState.Minimized Then Exit Sub


        XX = Int((15 * Me.Width - 60 / GSngSysFntHRatio) / (ViewXpV * 1.05))
        yy = Int((15 * Me.Height - 820 / GSngSysFntHRatio) / (ViewYpV * 1.05))

        If XX = 0 Then
            ' Changing Width or Height raises Resize, which calls this method again with the
            ' enlarged size.
            Me.Width = 1 / 15 * (ViewXpV * 1.05)
            XX = 1
        End If

        If yy = 0 Then
            Me.Height = 1 / 15 * ((ViewYpV * 1.05) + 822)
            yy = 1
        End If

        Pcount = XX * yy

        ' fonSZ is the smaller of the per-day and per-hour scales so the grid fits both ways.
        ' ViewXpV 1000 with gintDay 5 gives 10, and ViewYpV 1400 with gintHour 6 gives 11.67, so
        ' fonSZ is 10.
        fonSZ = ViewXpV / 20 / gintDay
        If fonSZ > ViewYpV / 20 / gintHour Then
            fonSZ = ViewYpV / 20 / gintHour
        End If


        fonSZW = fonSZ + 1

        ' Converts to pixels (divide by 15). With ViewXpV 1000 and gintDay 5, pX = 200 * 0.8 / 15
        ' ≈ 10.67 and pXX = 980 / 5 / 15 ≈ 13.07. pY/pYY first remove the caption band from the
        ' height.
        pX = ViewXpV / gintDay * 0.8 / 15
        pXX = (ViewXpV - 20) / gintDay / 15
        pY = ((ViewYpV - 20) / 15 - fonSZW * 1.333) / gintHour * 0.8
        pYY = ((ViewYpV - 20) / 15 - fonSZW * 1.333) / gintHour


        If Pcount > 1 Then
            ' Snaps CurPoint to the first slot of its page. With Pcount 6: 1 stays 1, 7 stays 7,
            ' and 6 gives Int(5/6)*6+1 = 1.
            CurPoint = Int((CurPoint - 1) / Pcount) * Pcount + 1
        End If

        ' A CurPoint past gintTeach, which can follow a resize that changes Pcount, restarts at
        ' the first page.
        If CurPoint > gintTeach Then
            CurPoint = 1
        End If

        ' Every call disposes all boxes of the previous page and reallocates the arrays, so each
        ' repaint builds fresh boxes. The Is Nothing checks below only find an existing box when
        ' two entries on the same page carry the same number and kind; the later entry then takes
        ' over that box.
        Array.ForEach(Picture1, Sub(pic) If (pic IsNot Nothing) Then pic.Dispose())
        Array.ForEach(Picture2, Sub(pic) If (pic IsNot Nothing) Then pic.Dispose())
        Array.ForEach(Picture3, Sub(pic) If (pic IsNot Nothing) Then pic.Dispose())
        Array.ForEach(Picture4, Sub(pic) If (pic IsNot Nothing) Then pic.Dispose())

        ReDim Picture1(gintClass)
        ReDim Picture2(gintRoom)
        ReDim Picture3(gintTeach)
        ReDim Picture4(gintLesson)

        If TenatblVICnt > 0 Then

            Dim numV As Integer
            Dim ix As Integer

            ' Entries are numbered 1..TenatblVICnt. Those with crltNumV 0 or less, outside the
            ' page window CurPoint..CurPoint+Pcount-1, or above the count for their kind get no
            ' box.
            For ix = 1 To TenatblVICnt
                numV = TenatblVI(ix).crltNumV
                If numV > 0 Then

                    Select Case TenatblVI(ix).crltVkind
                        Case 1
                            If ix >= CurPoint And ix < CurPoint + Pcount Then
                                If numV <= gintClass Then


                                    If Picture1(numV) Is Nothing Then
                                        Picture1(numV) = New PictureBox
                                    End If

                                    Picture1(numV).BorderStyle = BorderStyle.Fixed3D
                                    Picture1(numV).Tag = numV
                                    ' The box is ViewXpV/15 by ViewYpV/15 pixels. Its column is
                                    ' (ix-1) Mod XX and its row is Int(((ix-1) Mod Pcount) / XX),
                                    ' below a header of 600/ratio. With XX 3 and Pcount 6, entry 8
                                    ' lands in column 1, row 0. Using Mod XX for the column works
                                    ' because every page starts at a multiple of Pcount plus 1.
                                    Picture1(numV).Width = ViewXpV * 0.06666666666666667
                                    Picture1(numV).Height = ViewYpV * 0.06666666666666667
                                    Picture1(numV).Left = (((ix - 1) Mod XX) * ViewXpV * 1.05 + 10) * 0.06666666666666667
                                    Picture1(numV).Top = ((Int(((ix - 1) Mod Pcount) / XX)) * ViewYpV * 1.05 + 600 / GSngSysFntHRatio) * 0.06666666666666667
                                    Picture1(numV).Visible = True

                                    ' Draws the box right away, before it is added to the form
                                    ' further down.
                                    Me.Picture1_Paint(Picture1(numV))
                                End If
                            End If
                        Case 2
                            If ix >= CurPoint And ix < CurPoint + Pcount Then
                                If numV <= gintRoom Then

                                    If Picture2(numV) Is Nothing Then
                                        Picture2(numV) = New PictureBox
                                    End If


                                    Picture2(numV).BorderStyle = BorderStyle.Fixed3D
                                    Picture2(numV).Tag = numV
                                    Picture2(numV).Width = ViewXpV * 0.06666666666666667
                                    Picture2(numV).Height = ViewYpV * 0.06666666666666667
                                    Picture2(numV).Left = (((ix - 1) Mod XX) * ViewXpV * 1.05 + 10) * 0.06666666666666667
                                    Picture2(numV).Top = ((Int(((ix - 1) Mod Pcount) / XX)) * ViewYpV * 1.05 + 600 / GSngSysFntHRatio) * 0.06666666666666667
                                    Picture2(numV).Visible = True

                                    Me.Picture2_Paint(Picture2(numV))
                                End If
                            End If
                        ' Kind 3 (subject) fills Picture4, sized by gintLesson, and kind 4 (teacher)
                        ' fills Picture3, sized by gintTeach.
                        Case 3
                            If ix >= CurPoint And ix < CurPoint + Pcount Then
                                If numV <= gintLesson Then

                                    If Picture4(numV) Is Nothing Then
                                        Picture4(numV) = New PictureBox
                                    End If


                                    Picture4(numV).BorderStyle = BorderStyle.Fixed3D
                                    Picture4(numV).Tag = numV
                                    Picture4(numV).Width = ViewXpV * 0.06666666666666667
                                    Picture4(numV).Height = ViewYpV * 0.06666666666666667
                                    Picture4(numV).Left = (((ix - 1) Mod XX) * ViewXpV * 1.05 + 10) * 0.06666666666666667
                                    Picture4(numV).Top = ((Int(((ix - 1) Mod Pcount) / XX)) * ViewYpV * 1.05 + 600 / GSngSysFntHRatio) * 0.06666666666666667
                                    Picture4(numV).Visible = True
                                    Me.Picture4_Paint(Picture4(numV))


                                End If
                            End If
                        Case 4
                            If ix >= CurPoint And ix < CurPoint + Pcount Then
                                If numV <= gintTeach Then

                                    If Picture3(numV) Is Nothing Then
                                        Picture3(numV) = New PictureBox
                                    End If


                                    Picture3(numV).BorderStyle = BorderStyle.Fixed3D
                                    Picture3(numV).Tag = numV
                                    Picture3(numV).Width = ViewXpV * 0.06666666666666667
                                    Picture3(numV).Height = ViewYpV * 0.06666666666666667
                                    Picture3(numV).Left = (((ix - 1) Mod XX) * ViewXpV * 1.05 + 10) * 0.06666666666666667
                                    Picture3(numV).Top = ((Int(((ix - 1) Mod Pcount) / XX)) * ViewYpV * 1.05 + 600 / GSngSysFntHRatio) * 0.06666666666666667
                                    Picture3(numV).Visible = True

                                    Me.Picture3_Paint(Picture3(numV))
                                End If
                            End If
                    End Select

                End If
            Next
        End If

        ' Adds only the boxes created for this page that the form does not already hold.
        Array.ForEach(Picture1, Sub(pic) If pic IsNot Nothing And Not Me.Contains(pic) Then Me.Controls.Add(pic))
        Array.ForEach(Picture2, Sub(pic) If pic IsNot Nothing And Not Me.Contains(pic) Then Me.Controls.Add(pic))
        Array.ForEach(Picture3, Sub(pic) If pic IsNot Nothing And Not Me.Contains(pic) Then Me.Controls.Add(pic))
        Array.ForEach(Picture4, Sub(pic) If pic IsNot Nothing And Not Me.Contains(pic) Then Me.Controls.Add(pic))

        Array.ForEach(Picture1, Sub(pic)
                                    If pic IsNot Nothing And Me.Contains(pic) Then
                                        ' Removing before adding keeps exactly one handler
                                        ' attached even if the same box passes through here more
                                        ' than once.
                                        RemoveHandler pic.DoubleClick, AddressOf Picture1_DoubleClick
                                        AddHandler pic.DoubleClick, AddressOf Picture1_DoubleClick
                                    End If
                                End Sub)
        Array.ForEach(Picture2, Sub(pic)
                                    If pic IsNot Nothing And Me.Contains(pic) Then
                                        RemoveHandler pic.DoubleClick, AddressOf Picture2_DoubleClick
                                        AddHandler pic.DoubleClick, AddressOf Picture2_DoubleClick
                                    End If
                                End Sub)

        Array.ForEach(Picture3, Sub(pic)
                                    If pic IsNot Nothing And Me.Contains(pic) Then
                                        RemoveHandler pic.DoubleClick, AddressOf Picture3_DoubleClick
                                        AddHandler pic.DoubleClick, AddressOf Picture3_DoubleClick
                                    End If
                                End Sub)

        Array.ForEach(Picture4, Sub(pic)
                                    If pic IsNot Nothing And Me.Contains(pic) Then
                                        RemoveHandler pic.DoubleClick, AddressOf Picture4_DoubleClick
                                        AddHandler pic.DoubleClick, AddressOf Picture4_DoubleClick
                                    End If
                                End Sub)

    End Sub

    Private Sub frmJohoV_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        Me.frmJohoV_Paint(Me)
    End Sub

    Private Sub frmJohoV_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Returning to Normal first makes Width and Height the restored size rather than a
        ' minimized or maximized one, so the saved values can be restored by Load.
        Me.WindowState = FormWindowState.Normal
        gTeachAFLG = 0
        On Error Resume Next
        ViewXFV = 15 * Me.Width * GSngSysFntHRatio
        ViewYFV = 15 * Me.Height * GSngSysFntHRatio
        ' SaveSetting writes these under the application's per-user registry settings. Load reads
        ' ViewXFV/ViewYFV back from the ViewXFV/ViewYFV globals.
        SaveSetting("ideaAI2026T", "SIZE", "ViewXpV", ViewXpV)
        SaveSetting("ideaAI2026T", "SIZE", "ViewYpV", ViewYpV)
        SaveSetting("ideaAI2026T", "SIZE", "ViewXFV", ViewXFV)
        SaveSetting("ideaAI2026T", "SIZE", "ViewYFV", ViewYFV)
        ' Zeroing XX makes any later frmJohoV_Paint call, such as one from a final Resize, return
        ' at once.
        XX = 0
    End Sub

    ''クラスのイベント
    Dim kw As Boolean        '' DoubleClick
    ''' <summary>
    ''' Stores the class number from the box's Tag in gintCNO before any form is created. If an open
    ''' frmClassS already shows that number in lblClass, it is raised instead of opening a second
    ''' one.
    ''' </summary>
    Private Sub Picture1_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        Dim i As Integer
        i = eventSender.Tag

        If kw = True Then Exit Sub
        kw = True

        gintCNO = i
        Me.WindowState = FormWindowState.Normal

        Dim strForm2 As frmClassS
        Dim strForm As Object

        For Each strForm In mdi2020.Instance.MdiChildren

            If strForm.Name = "frmClassS" Then
                If Val(strForm.lblClass.Text) = i Then
                    strForm.Show()
                    strForm.WindowState = FormWindowState.Normal
                    strForm.BringToFront()
                    kw = False
                    Exit Sub
                End If
            End If
        Next

        strForm2 = New frmClassS
        strForm2.Show()
        strForm2.BringToFront()
        kw = False
        Application.DoEvents()
    End Sub

    Private Sub Command2_Click(sender As System.Object, e As System.EventArgs) Handles Command2.Click
        ' Switches to the frmTenav3 view, saves that choice as the SPv3 option, and closes this
        ' form.
        gintSPv3 = 1
        Dim strForm2 As frmTenav3
        strForm2 = New frmTenav3
        strForm2.Show()
        strForm2.Enabled = True
        strForm2.frmTenav3_Paint(strForm2)
        strForm2.BringToFront()

        SaveSetting("ideaAI2026T", "OPTION", "SPv3", gintSPv3)
        Me.Close()
    End Sub

    ''クラスの描画
    Dim kx As Boolean
    ''' <summary>
    ''' Draws one class thumbnail: a caption in the class colour, with a warning suffix and
    ''' background when fCJcheck reports an imbalance, then one slot per day and hour.
    ''' </summary>
    Public Sub Picture1_Paint(ByVal eventSender As System.Object)


        Dim xxj As Integer
        xxj = eventSender.Tag
        If xxj > gintClass Then Exit Sub
        On Error Resume Next
        If Picture1(xxj).Visible = False Or fonSZ = 0 Then Exit Sub
        If kx = True Then Exit Sub
        kx = True

        Dim i As Integer, j As Integer
        Dim str1 As String
        Dim KesuGogoFLG As Integer
        Dim ss1 As Integer, ss2 As Integer, ss3 As Integer, ss4 As Integer

        ' Graphics.FromImage needs the box to have an Image, so ClsP runs first.
        ClsP(Picture1(xxj))
        Dim g1 As Graphics = Graphics.FromImage(Picture1(xxj).Image)


        If gintCColorFlg > 0 Then


            Picture1(xxj).ForeColor = System.Drawing.ColorTranslator.FromOle(Class_Renamed(xxj).lngColor)
        Else
            Picture1(xxj).ForeColor = System.Drawing.Color.Black
        End If


        str1 = ""
        ' The sign of fCJcheck chooses the state. A positive result means more lessons are
        ' registered than the class can take, a negative one means fewer, and 0 leaves the plain
        ' background. ss1 to ss4 are filled by the call and used for the tooltips below.
        KesuGogoFLG = fCJcheck(xxj, ss1, ss2, ss3, ss4)
        If KesuGogoFLG > 0 Then
            Picture1(xxj).BackColor = System.Drawing.ColorTranslator.FromOle(&HCCCCFF)
            str1 = "　授業過多"
            Me.ToolTip1.SetToolTip(Picture1(xxj), "授業可能な時間数より登録されている授業が多くあります")
        ElseIf KesuGogoFLG < 0 Then
            Picture1(xxj).BackColor = System.Drawing.ColorTranslator.FromOle(&HFFCCCC)
            str1 = "　空き時間あり"
            Me.ToolTip1.SetToolTip(Picture1(xxj), "授業の登録数が授業可能な時間数より少なくなっています")
        Else
            Picture1(xxj).BackColor = System.Drawing.ColorTranslator.FromOle(&HE0E0E0)
        End If

        Dim ix As Single
        Dim iy As Single
        Picture1(xxj).Font = CFontSize(Picture1(xxj).Font, fonSZ)
        ix = 0
        iy = 0

        GRPDrawstring(Trim(Class_Renamed(xxj).strName) & str1, g1, Picture1(xxj).Font, Picture1(xxj).ForeColor, ix, iy)


        ' A later SetToolTip replaces the earlier one, so this message wins when both apply.
        If ss1 < 5 And ss3 > 20 Then
            Me.ToolTip1.SetToolTip(Picture1(xxj), "選択・合同・展開・ＴＴ授業の割合が多いため入りにくくなっています")
        End If


        Dim pWidth As Integer
        Dim pHeight As Integer
        If pXX > pYY Then
            pWidth = pYY / 3
            pHeight = pWidth / 2
        Else
            pWidth = pXX / 3
            pHeight = pWidth / 2
        End If
        If pHeight < 1 Then
            pHeight = 1
        End If
        If pWidth < 2 Then
            pWidth = 2
        End If

        Dim kk As Integer


        For i = 1 To gintDay
            ' Each slot sits at day column i and hour row j. x is indented by 10% of the pitch,
            ' and y starts below the caption band.
            ix = pXX * (i - 1) + pXX * 0.1
            For j = 1 To gintHour
                iy = pYY * (j - 1) + fonSZW * 1.333
                ' kk starts from the class's iNM setting for that day and hour. The intHOPT of the
                ' first placement in that slot then overrides it for the listed groups; 0 to 3 and
                ' unlisted values keep the iNM value. For example, intHOPT 22 gives kk 62.
                kk = Class_Renamed(xxj).iOPT.iNM(i, j)
                Select Case InClass2020(xxj).DDHH(i)(j).IntNKJH_AR(1).intHOPT

                    Case 0, 1, 2, 3
                    Case 10
                        kk = 2
                    Case 11, 12, 13
                        kk = 58
                    Case 20
                        kk = 6
                    Case 21, 22, 23
                        kk = 62
                    Case 30
                        kk = 3
                    Case 31, 32, 33
                        kk = 59
                    Case 40
                        kk = 4
                    Case 41, 42, 43
                        kk = 60
                    Case 90, 91
                        kk = 41
                    Case 99
                        kk = 49
                End Select
                ' ClsO(kk) chooses how the slot at (ix, iy) of size pX by pY is drawn.
                PRcaMaker(ClsO(kk), g1, ix, iy, pX, pY)
            Next
        Next
        kx = False
        Application.DoEvents()
    End Sub

    Dim ky As Boolean
    ''' <summary>
    ''' Set while a room detail form is being found or opened, so a second double-click pumped by
    ''' DoEvents does nothing.
    ''' </summary>
    Private Sub Picture2_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        Dim i As Integer
        i = eventSender.Tag

        If ky = True Then Exit Sub
        ky = True

        ' Same lookup as for classes, keyed on frmRoomS and its lblRoom text, with the room number
        ' stored in gintRNO first.
        gintRNO = i
        Me.WindowState = FormWindowState.Normal
        Dim strForm2 As frmRoomS
        Dim strForm As Object

        For Each strForm In mdi2020.Instance.MdiChildren

            If strForm.Name = "frmRoomS" Then
                If Val(strForm.lblRoom.Text) = i Then

                    strForm.Show()
                    strForm.WindowState = FormWindowState.Normal
                    strForm.BringToFront()
                    ky = False

                    Exit Sub
                End If
            End If
        Next

        strForm2 = New frmRoomS
        strForm2.Show()
        strForm2.BringToFront()
        ky = False
        Application.DoEvents()
    End Sub

    Dim kz As Boolean
    ''' <summary>
    ''' Room version of the thumbnail: fRJcheck is checked only for a positive result (overbooked).
    ''' Slots are drawn at the cell origin without the 10% indent used for classes.
    ''' </summary>
    Private Sub Picture2_Paint(ByVal eventSender As System.Object)
        Dim xxj As Integer
        xxj = eventSender.Tag
        If xxj > gintRoom Then Exit Sub
        On Error Resume Next
        If Picture2(xxj).Visible = False Or fonSZ = 0 Then Exit Sub

        Dim i As Integer, j As Integer
        Dim str1 As String
        Dim KesuGogoFLG As Integer

        ClsP(Picture2(xxj))
        Dim g1 As Graphics

        g1 = Graphics.FromImage(Picture2(xxj).Image)

        If gintRColorFlg > 0 Then
            Picture2(xxj).ForeColor = System.Drawing.ColorTranslator.FromOle(Room(xxj).lngColor)
        Else
            Picture2(xxj).ForeColor = System.Drawing.Color.Black
        End If


        str1 = ""
        Dim ss1, ss2, ss3, ss4 As Integer
        KesuGogoFLG = fRJcheck(xxj, ss1, ss2, ss3, ss4)
        If KesuGogoFLG > 0 Then
            Picture2(xxj).BackColor = System.Drawing.ColorTranslator.FromOle(&HCCCCFF)
            str1 = "　授業過多"
            Me.ToolTip1.SetToolTip(Picture2(xxj), "配置可能な時間数より登録されている授業が多くあります")
        Else
            Picture2(xxj).BackColor = System.Drawing.ColorTranslator.FromOle(&HE0E0E0)
        End If

        Dim ixx As Single, iyy As Single
        Picture2(xxj).Font = CFontSize(Picture2(xxj).Font, fonSZ)
        ixx = 0
        iyy = 0

        GRPDrawstring(Trim(Room(xxj).strName) & str1, g1, Picture2(xxj).Font, Picture2(xxj).ForeColor, ixx, iyy)

        Dim pWidth As Integer
        Dim pHeight As Integer
        If pXX > pYY Then
            pWidth = pYY / 3
            pHeight = pWidth / 2
        Else
            pWidth = pXX / 3
            pHeight = pWidth / 2
        End If
        If pHeight < 1 Then
            pHeight = 1
        End If
        If pWidth < 2 Then
            pWidth = 2
        End If
        Dim kk As Integer

        For i = 1 To gintDay
            For j = 1 To gintHour
                kk = Room(xxj).iOPT.iNM(i, j)
                Select Case InRoom2020(xxj).DDHH(i)(j).IntNKJH_AR(1).intHOPT
                    Case 0, 1, 2, 3
                    Case 10
                        kk = 2
                    Case 11, 12, 13
                        kk = 58

                    Case 20
                        kk = 6
                    Case 21, 22, 23
                        kk = 62
                    Case 30
                        kk = 3
                    Case 31, 32, 33
                        kk = 59
                    Case 40
                        kk = 4
                    Case 41, 42, 43
                        kk = 60
                    Case 90, 91
                        kk = 41
                    Case 99
                        kk = 49
                End Select
                PRcaMaker(ClsO(kk), g1, pXX * (i - 1), pYY * (j - 1) + fonSZW * 1.333F, pX, pY)
            Next
        Next
        kz = False
        Application.DoEvents()
    End Sub

    Dim la As Boolean
    Private Sub Picture3_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim i As Integer
        i = eventSender.Tag

        ' Any error jumps to Err_Renamed001. There, Resume Err_Message clears the error state and
        ' continues at the resource-shortage message.
        On Error GoTo Err_Renamed001
        If la = True Then Exit Sub
        la = True

        ' Same lookup as for classes, keyed on frmTeachS and its LblTeach text, with the teacher
        ' number stored in gintTNO first.
        gintTNO = i
        Me.WindowState = FormWindowState.Normal
        Dim strForm2 As frmTeachS
        Dim strForm As Object

        For Each strForm In mdi2020.Instance.MdiChildren

            If strForm.Name = "frmTeachS" Then
                If Val(strForm.LblTeach.Text) = i Then
                    strForm.Show()
                    strForm.WindowState = FormWindowState.Normal
                    strForm.BringToFront()
                    la = False

                    Exit Sub
                End If
            End If
        Next


        strForm2 = New frmTeachS
        strForm2.Show()
        strForm2.BringToFront()
        la = False
        Application.DoEvents()
        Exit Sub
Err_Renamed001:
        Application.DoEvents()
        Resume Err_Message
Err_Message:
        MessageBox.Show(mdi2020.Instance, "メモリまたはディスク容量が不足してきました", "システムリソース不足")
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Set during Picture3_Paint so a re-entrant call for another teacher is skipped.
    ''' </summary>
    Dim lb As Boolean
    ''' <summary>
    ''' Teacher version of the thumbnail. Number 0 is rejected along with numbers above gintTeach,
    ''' and the load warning comes from fTJcheck, whose extra output ss5 joins the test.
    ''' </summary>
    Private Sub Picture3_Paint(ByVal eventSender As System.Object)
        Dim xxj As Integer
        xxj = eventSender.Tag
        If xxj > gintTeach Or xxj = 0 Then Exit Sub
        On Error Resume Next
        If Picture3(xxj).Visible = False Or fonSZ = 0 Then Exit Sub
        If lb = True Then Exit Sub
        lb = True

        ClsP(Picture3(xxj))
        Dim i As Integer, j As Integer
        Dim str1 As String
        Dim KesuGogoFLG As Integer
        Dim ss1 As Integer, ss2 As Integer, ss3 As Integer, ss4 As Integer, ss5 As Integer

        Dim g1 As Graphics

        g1 = Graphics.FromImage(Picture3(xxj).Image)


        If gintTColorFlg > 0 Then
            Picture3(xxj).ForeColor = System.Drawing.ColorTranslator.FromOle(Teach(xxj).lngColor)
        Else
            Picture3(xxj).ForeColor = System.Drawing.Color.Black
        End If


        str1 = ""
        KesuGogoFLG = fTJcheck(xxj, ss1, ss2, ss3, ss4, ss5)

        ' A warning needs a result above -gintDay and ss5 not 1, and also -result not above
        ' Int(ss3/gintHour + 0.9). With gintDay 5, gintHour 6 and ss3 10, the limit is Int(2.57) =
        ' 2: a result of -2 warns, while -3 (3 > 2) and -5 (not above -5) keep the grey
        ' background.
        If KesuGogoFLG > -gintDay And ss5 <> 1 Then '2023
            If -KesuGogoFLG > Int(ss3 / gintHour + 0.9) Then '2023
                Picture3(xxj).BackColor = System.Drawing.ColorTranslator.FromOle(&HE0E0E0)
            Else
                Picture3(xxj).BackColor = System.Drawing.ColorTranslator.FromOle(&HCCCCFF)
                str1 = "　持ち時間多い"
                Me.ToolTip1.SetToolTip(Picture3(xxj), "授業の持ち時間が多いため入りにくくなっています")
            End If
        Else
            Picture3(xxj).BackColor = System.Drawing.ColorTranslator.FromOle(&HE0E0E0)
        End If

        Dim ix As Single
        Dim iy As Single
        Picture3(xxj).Font = CFontSize(Picture3(xxj).Font, fonSZ)
        ix = 0
        iy = 0
        GRPDrawstring(Trim(Teach(xxj).strName) & str1, g1, Picture3(xxj).Font, Picture3(xxj).ForeColor, ix, iy)
        If ss1 < 5 And ss3 > 20 Then
            Me.ToolTip1.SetToolTip(Picture3(xxj), "選択・合同・展開・ＴＴ授業の割合が多いため入りにくくなっています")
        End If
        ' The last matching tooltip wins. This one covers a low ss1 together with a result between
        ' -gintDay and 0.
        If ss1 <= 5 And KesuGogoFLG <= 0 And Math.Abs(KesuGogoFLG) <= gintDay Then
            Me.ToolTip1.SetToolTip(Picture3(xxj), "選択・合同・展開・ＴＴ授業の割合が多く、授業の持ち時間が多いために入りにくくなっています。")
        End If

        Dim pWidth As Integer
        Dim pHeight As Integer
        If pXX > pYY Then
            pWidth = pYY / 3
            pHeight = pWidth / 2
        Else
            pWidth = pXX / 3
            pHeight = pWidth / 2
        End If
        If pHeight < 1 Then
            pHeight = 1
        End If
        If pWidth < 2 Then
            pWidth = 2
        End If

        Dim kk As Integer


        For i = 1 To gintDay
            For j = 1 To gintHour
                kk = Teach(xxj).iOPT.iNM(i, j)
                ' For teachers, iNM values 90/91 and 99 are remapped before the intHOPT override,
                ' using the same pairs that the Select applies to intHOPT.
                If kk = 90 Or kk = 91 Then
                    kk = 41
                ElseIf kk = 99 Then
                    kk = 49
                End If
                Select Case InTeach2020(xxj).DDHH(i)(j).IntNKJH_AR(1).intHOPT

                    Case 0, 1, 2, 3
                    Case 10
                        kk = 2
                    Case 11, 12, 13
                        kk = 58
                    Case 20
                        kk = 6
                    Case 21, 22, 23
                        kk = 62
                    Case 30
                        kk = 3
                    Case 31, 32, 33
                        kk = 59
                    Case 40
                        kk = 4
                    Case 41, 42, 43
                        kk = 60
                    Case 90, 91
                        kk = 41
                    Case 99
                        kk = 49
                End Select
                PRcaMaker(ClsO(kk), g1, pXX * (i - 1), pYY * (j - 1) + fonSZW * 1.333F, pX, pY)
            Next
        Next
        lb = False
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Set while a subject detail form is being found or opened, so a second double-click pumped by
    ''' DoEvents does nothing.
    ''' </summary>
    Dim lc As Boolean
    Private Sub Picture4_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        Dim i As Integer
        i = eventSender.Tag

        If lc = True Then Exit Sub
        lc = True

        ' Same lookup as for classes, keyed on frmLessonS and its lblLesson text, with the subject
        ' number stored in gintLNO first.
        gintLNO = i
        Me.WindowState = FormWindowState.Normal
        Dim strForm2 As frmLessonS
        Dim strForm As Object

        For Each strForm In mdi2020.Instance.MdiChildren
            If strForm.Name = "frmLessonS" Then
                If Val(strForm.lblLesson.Text) = i Then
                    strForm.Show()
                    strForm.WindowState = FormWindowState.Normal
                    strForm.BringToFront()
                    lc = False
                    Exit Sub
                End If
            End If
        Next
        strForm2 = New frmLessonS
        strForm2.Show()
        strForm2.BringToFront()
        lc = False
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Set during Picture4_Paint so a re-entrant call for another subject is skipped.
    ''' </summary>
    Dim ld As Boolean
    ''' <summary>
    ''' Subject version of the thumbnail. It runs no balance check, so the caption is the plain name
    ''' on the default background, and iNM is remapped as for teachers.
    ''' </summary>
    Private Sub Picture4_Paint(ByVal eventSender As System.Object)
        Dim xxj As Integer
        xxj = eventSender.Tag
        If xxj > gintLesson Or xxj = 0 Then Exit Sub
        On Error Resume Next
        If Picture4(xxj).Visible = False Or fonSZ = 0 Then Exit Sub
        If ld = True Then Exit Sub
        ld = True

        ClsP(Picture4(xxj))
        Dim i As Integer, j As Integer
        Dim str1 As String
        Dim KesuGogoFLG As Integer
        Dim ss1 As Integer, ss2 As Integer


        Dim g1 As Graphics

        g1 = Graphics.FromImage(Picture4(xxj).Image)


        If gintLColorFlg > 0 Then
            Picture4(xxj).ForeColor = System.Drawing.ColorTranslator.FromOle(Lesson(xxj).lngColor)
        Else
            Picture4(xxj).ForeColor = System.Drawing.Color.Black
        End If

        Picture4(xxj).Font = CFontSize(Picture4(xxj).Font, fonSZ)
        Dim ix As Single, iy As Single
        ix = 0
        iy = 0
        GRPDrawstring(Trim(Lesson(xxj).strName), g1, Picture4(xxj).Font, Picture4(xxj).ForeColor, ix, iy)

        Dim pWidth As Integer
        Dim pHeight As Integer
        If pXX > pYY Then
            pWidth = pYY / 3
            pHeight = pWidth / 2
        Else
            pWidth = pXX / 3
            pHeight = pWidth / 2
        End If
        If pHeight < 1 Then
            pHeight = 1
        End If
        If pWidth < 2 Then
            pWidth = 2
        End If

        Dim kk As Integer


        For i = 1 To gintDay
            For j = 1 To gintHour
                kk = Lesson(xxj).iOPT.iNM(i, j)


                If kk = 90 Or kk = 91 Then
                    kk = 41
                ElseIf kk = 99 Then
                    kk = 49
                End If
                Select Case InLesson2020(xxj).DDHH(i)(j).IntNKJH_AR(1).intHOPT


                    Case 0, 1, 2, 3
                    Case 10
                        kk = 2
                    Case 11, 12, 13
                        kk = 58

                    Case 20
                        kk = 6
                    Case 21, 22, 23
                        kk = 62
                    Case 30
                        kk = 3
                    Case 31, 32, 33
                        kk = 59
                    Case 40
                        kk = 4
                    Case 41, 42, 43
                        kk = 60
                    Case 90, 91
                        kk = 41
                    Case 99
                        kk = 49

                End Select
                PRcaMaker(ClsO(kk), g1, pXX * (i - 1), pYY * (j - 1) + fonSZW * 1.333F, pX, pY)
            Next
        Next
        ld = False
        Application.DoEvents()
    End Sub

    Private Sub frmJohoV_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        ' Disposes the boxes still held by the form once it has closed.
        Array.ForEach(Picture1, Sub(pbox) If Me.Contains(pbox) Then pbox.Dispose())
        Array.ForEach(Picture2, Sub(pbox) If Me.Contains(pbox) Then pbox.Dispose())
        Array.ForEach(Picture3, Sub(pbox) If Me.Contains(pbox) Then pbox.Dispose())
        Array.ForEach(Picture4, Sub(pbox) If Me.Contains(pbox) Then pbox.Dispose())
    End Sub
End Class
