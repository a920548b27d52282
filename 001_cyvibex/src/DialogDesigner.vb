''' <summary>
''' Lays out paged grids of check boxes, each optionally paired with an order text box, and sizes
''' the form that holds them. DialogDesign runs first. From the item count GintCount and the rows
''' per column LowPer, it derives through its ByRef arguments the columns per page PageLow, the
''' items per page PagePer, the page count PageMax and a valid PageNow. It then sets the form size
''' and the visibility of the page-switch button. CDialogCheckBoxD and TDialogCheckBoxD then place
''' items 1 to gintClass or gintTeach by those values and show only the current page, reading index
''' 0 of each control array as a width template. Positions are computed in twips, 15 to a pixel, and
''' divided by GSngSysFntHRatio; ReduceTextLength shortens captions by Shift-JIS byte length.
''' </summary>
Module DialogDesigner
    Public Sub DialogDesign(ByRef frm As Form, _
                            defaultFrmWidth As Integer, defaultFrmHeight As Integer, _
                            LeftOffset As Integer, TopOffset As Integer, _
                            ByRef cntArrayT() As Control, _
                            ByRef comHyojiKirikae As Button, _
                            FntRatio As Integer, GintCount As Integer, _
                            ByRef CallTASK As Task, _
                            ByRef PageLow As Integer, ByRef LowPer As Integer, _
                            ByRef PagePer As Integer, ByRef PageMax As Integer, _
                            ByRef WidthMax As Integer, ByRef PageNow As Integer, _
                            Optional ReduceText As Boolean = True)
        ' A disabled form returns before SuspendLayout, leaving every ByRef result unchanged.
        If frm.Enabled = False Then Exit Sub
        frm.SuspendLayout()
        Dim maxTwipsX As Integer = fmdiNenkan.ClientRectangle.Width * 15

        ' Column width in twips. CShort(True) is -1, so each subtraction adds: FntRatio 10 gives
        ' 1800, and FntRatio 13 gives 2340 + 50 + 280 = 2670, before the division by
        ' GSngSysFntHRatio.
        Dim fr_NameWidth As Integer = CInt((1800 * FntRatio / 10 - CShort(FntRatio <> 10) * 50 - CShort(FntRatio = 13) * 280) / GSngSysFntHRatio)
        ' Row height in pixels; with FntRatio 10 and a ratio of 1 it is 19.
        Dim Row_Height As Integer = CInt(19 * FntRatio / 10 / GSngSysFntHRatio)


        Dim fr_initialHeight As Integer = CInt(defaultFrmHeight / GSngSysFntHRatio)
        Dim fr_initialWidth As Integer
        If GintCount > 20 Then
            fr_initialWidth = fmdiNenkan.ClientRectangle.Width
        Else
            fr_initialWidth = CInt(defaultFrmWidth / GSngSysFntHRatio)
        End If


        If fr_initialWidth * 15 < defaultFrmWidth / GSngSysFntHRatio Then
            fr_initialWidth = CInt(defaultFrmWidth / GSngSysFntHRatio)
        End If

        ' Grows the height to fit LowPer rows plus TopOffset + 585 twips. With LowPer 20,
        ' Row_Height 19, TopOffset 600 and ratio 1, that is 380 + 79 = 459 pixels.
        If fr_initialHeight < LowPer * Row_Height + (TopOffset + 585) / 15 / GSngSysFntHRatio Then
            fr_initialHeight = CInt(LowPer * Row_Height + (TopOffset + 585) / 15 / GSngSysFntHRatio)
        End If

        'noun of divid of list between page.
        PageLow = CInt(Int(GintCount / LowPer))
        'page low must be fixed by add 
        If PageLow * LowPer < GintCount Then
            PageLow += 1
        End If

        fr_initialWidth = CInt(PageLow * fr_NameWidth / 15 + LeftOffset / 15 / GSngSysFntHRatio)

        If fr_initialWidth * 15 > maxTwipsX Then
            fr_initialWidth = CInt(maxTwipsX / 15)
        End If
        WidthMax = fr_initialWidth * 15

        ' Columns are dropped until they fit the main window. If one column is wider than the
        ' window, PageLow stays at 1.
        Do
            If PageLow > 1 AndAlso PageLow * fr_NameWidth > maxTwipsX Then
                PageLow -= 1
            Else
                Exit Do
            End If
        Loop

        ' Width in pixels from the remaining columns plus the scaled left offset. With 3 columns
        ' of 1800 twips and LeftOffset 600 at ratio 1, that is 6000 / 15 = 400.
        fr_initialWidth = CInt((PageLow * fr_NameWidth + LeftOffset / GSngSysFntHRatio) / 15)
        WidthMax = fr_initialWidth * 15

        ' When even the reduced width reaches the main window, the form is sized by a fixed
        ' formula and moved to position 0,0.
        If fr_initialWidth * 15 >= maxTwipsX Then
            fr_initialWidth = CInt((Int((maxTwipsX - 1600) / 1800) * 1800 / LowPer * 20 + 2300 / GSngSysFntHRatio) / 15)
            frm.Top = 0
            frm.Left = 0
        Else
            PageMax = 1
        End If
        ' The default width is a lower bound in every branch.
        If fr_initialWidth < defaultFrmWidth / GSngSysFntHRatio Then fr_initialWidth = CInt(defaultFrmWidth / GSngSysFntHRatio)
        WidthMax = fr_initialWidth * 15

        ' PagePer is the number of items per page. PageMax is a ceiling division: 45 items with
        ' PagePer 40 give Int(44 / 40) + 1 = 2 pages, and no items give 0 pages.
        PagePer = PageLow * LowPer
        If GintCount > 0 Then
            PageMax = CInt(Int((GintCount - 1) / PagePer) + 1)
        Else
            PageMax = 0
        End If
        ' An out-of-range page falls back to 1; with PageMax 0, PageNow is still 1.
        If PageNow > PageMax Or PageNow <= 0 Then PageNow = 1

        frm.Width = fr_initialWidth

        frm.Height = fr_initialHeight
        ' The page-switch button appears only with two or more pages. It is right-aligned, its
        ' left edge 1.2 button widths from the form's right edge.
        If PageMax > 1 Then
            With comHyojiKirikae
                .Visible = True
                .Enabled = True
                .Left = CInt(frm.Width - .Width * 1.2)
            End With


        Else
            With comHyojiKirikae
                .Visible = False
                .Enabled = False
            End With

        End If
        ' Runs the caller's task on this thread after sizing and before captions are shortened.
        ' Task.RunSynchronously throws InvalidOperationException if the task was already started.
        CallTASK.RunSynchronously()
        ' The cntArrayT captions are cut to 16 Shift-JIS bytes unless ReduceText is False.
        If ReduceText Then ReduceTextLength(cntArrayT, 16)
        ' Pairs with SuspendLayout above; True lays out the pending changes at once.
        frm.ResumeLayout(True)
    End Sub

    ''' <summary>
    ''' Places check boxes 1 to gintClass. PagePer, LowPer and PageNow must already come from
    ''' DialogDesign. chkBArray(0), and txtSenPrin(0) when given, is only read as a width template.
    ''' </summary>
    Public Sub CDialogCheckBoxD(LeftOffset As Integer, TopOffset As Integer, _
                                ByRef chkBArray() As CheckBox, _
                                ByRef TargetTBL() As PrintRow, _
                                FntRatio As Integer, _
                                ByRef PageLow As Integer, ByRef LowPer As Integer, _
                                ByRef PagePer As Integer, ByRef PageMax As Integer, _
                                ByRef WidthMax As Integer, _
                                PageNow As Integer, _
                                ChkEvChkSChange As EventHandler,
                                Optional ByRef txtSenPrin As TextBox() = Nothing,
                                Optional txtEvKeyPress As KeyPressEventHandler = Nothing,
                                Optional txtEvLeave As EventHandler = Nothing)
        For i = 1 To gintClass


            ' The row inside the column is ((i - 1) Mod PagePer) Mod LowPer, with each row 280 /
            ' LowPer * 20 twips high. For i 45, PagePer 40 and LowPer 20, that is row 4, 1120
            ' twips below TopOffset.
            chkBArray(i).Top = CInt(((((i - 1) Mod PagePer) Mod LowPer) * 280 / LowPer * 20 + TopOffset) / 15 / GSngSysFntHRatio)
            ' The column inside the page is Int(((i - 1) Mod PagePer) / LowPer), with columns 1800
            ' / LowPer * 20 twips apart, which is 1800 for LowPer 20. At FntRatio 7, CShort gives
            ' -1, so the divisor drops to LowPer - 1 and columns spread to about 1895 twips.
            chkBArray(i).Left = CInt((Int(((i - 1) Mod PagePer) / LowPer) * 1800 / (LowPer + CShort(FntRatio = 7)) * 20 + LeftOffset) / 15 / GSngSysFntHRatio)
            chkBArray(i).Text = Trim(Left(Class_Renamed(i).strName, 12))
            ' Only items on page PageNow are shown: item 45 with PagePer 40 is on page Int(44 /
            ' 40) + 1 = 2.
            chkBArray(i).Visible = Int((i - 1) / PagePer) + 1 = PageNow
            chkBArray(i).TabIndex = i
            ' The handler is detached while CheckState is copied from TargetTBL, so the assignment
            ' does not fire it. Removing before adding also keeps a repeated call from subscribing
            ' it twice.
            RemoveHandler chkBArray(i).CheckStateChanged, ChkEvChkSChange
            chkBArray(i).CheckState = TargetTBL(i)._flag
            AddHandler chkBArray(i).CheckStateChanged, ChkEvChkSChange
            chkBArray(i).Font = FandS.NFontSize(chkBArray(i).Font, 9.0F * FntRatio / 10)

            chkBArray(i).Height = CInt(16 * FntRatio / 10 / GSngSysFntHRatio)
            ' Same sign trick as the column width: at FntRatio 13 the template width is scaled by
            ' 1.3 and (50 + 280) / 15 = 22 pixels are added.
            chkBArray(i).Width = CInt(chkBArray(0).Width * FntRatio / 10 - (CShort(FntRatio <> 10) * 50 + CShort(FntRatio = 13) * 280) / 15)

            ' Long names get smaller type. Six or more trimmed characters lose 2 points, and nine
            ' or more lose 1.5 more, so at FntRatio 10 the 9-point font becomes 7 or 5.5 points.
            If Len(Trim(Class_Renamed(i).strName)) >= 6 Then
                chkBArray(i).Font = FandS.NFontSize(chkBArray(i).Font, chkBArray(i).Font.SizeInPoints - 2)
                If Len(Trim(Class_Renamed(i).strName)) >= 9 Then
                    chkBArray(i).Font = FandS.NFontSize(chkBArray(i).Font, chkBArray(i).Font.SizeInPoints - 1.5)
                End If
            End If
            ' The order text boxes are laid out only when the array and both handlers are
            ' supplied.
            If txtSenPrin IsNot Nothing AndAlso txtEvKeyPress IsNot Nothing AndAlso txtEvLeave IsNot Nothing Then
                txtSenPrin(i).Font = FandS.NFontSize(txtSenPrin(i).Font, 7.5F * FntRatio / 10)
                ' The width factor (10 + FntRatio) / 20 * 5 / 4 is 1.25 at FntRatio 10. The box is
                ' then placed flush against the left edge of its check box.
                txtSenPrin(i).Width = CInt(txtSenPrin(0).Width * (10 + FntRatio) / 20 * 5 / 4)
                txtSenPrin(i).Top = chkBArray(i).Top
                txtSenPrin(i).Left = chkBArray(i).Left - txtSenPrin(i).Width
                txtSenPrin(i).Visible = Int((i - 1) / PagePer) + 1 = PageNow
                txtSenPrin(i).TabIndex = i
                txtSenPrin(i).Height = CInt(15 * FntRatio / 10 / GSngSysFntHRatio)
                ' Removing before adding keeps repeated calls from attaching KeyPress and Leave
                ' more than once.
                RemoveHandler txtSenPrin(i).KeyPress, txtEvKeyPress
                RemoveHandler txtSenPrin(i).Leave, txtEvLeave
                txtSenPrin(i).Text = CStr(TargetTBL(i)._order)
                AddHandler txtSenPrin(i).KeyPress, txtEvKeyPress
                AddHandler txtSenPrin(i).Leave, txtEvLeave
            End If

        Next i

        ' Boxes past the current count but within gintCMAX are hidden, and only when the array has
        ' indices up to gintCMAX.
        If gintClass < filedefine.gintCMAX Then
            If chkBArray IsNot Nothing Then
                If chkBArray.Length > filedefine.gintCMAX Then
                    For i = gintClass + 1 To filedefine.gintCMAX
                        chkBArray(i).Visible = False
                    Next
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Mirrors CDialogCheckBoxD for items 1 to gintTeach, with names from Teach. The text boxes
    ''' also get an Enter handler and are laid out only when the array and all three handlers are
    ''' supplied.
    ''' </summary>
    Public Sub TDialogCheckBoxD(LeftOffset As Integer, TopOffset As Integer,
                                ByRef chkBArrayT() As CheckBox,
                                ByRef TargetTBL() As PrintRow,
                                FntRatio As Integer,
                                ByRef PageLow As Integer, ByRef LowPer As Integer,
                                ByRef PagePer As Integer, ByRef PageMax As Integer,
                                ByRef WidthMax As Integer,
                                PageNow As Integer,
                                ChkEvChkSChange As EventHandler,
                                Optional ByRef txtSenPrin As TextBox() = Nothing,
                                Optional txtEvKeyPress As KeyPressEventHandler = Nothing,
                                Optional txtEvLeave As EventHandler = Nothing,
                                Optional txtEvEnter As EventHandler = Nothing)
        For i As Integer = 1 To gintTeach
            chkBArrayT(i).Top = CInt(((((i - 1) Mod PagePer) Mod LowPer) * 280 / LowPer * 20 + TopOffset) / 15 / GSngSysFntHRatio)
            chkBArrayT(i).Left = CInt((Int(((i - 1) Mod PagePer) / LowPer) * 1800 / (LowPer + CShort(FntRatio = 7)) * 20 + LeftOffset) / 15 / GSngSysFntHRatio)
            chkBArrayT(i).Text = Trim(Left(Teach(i).strName, 12))
            chkBArrayT(i).Visible = Int((i - 1) / PagePer) + 1 = PageNow
            chkBArrayT(i).TabIndex = i
            RemoveHandler chkBArrayT(i).CheckStateChanged, ChkEvChkSChange
            chkBArrayT(i).CheckState = TargetTBL(i)._flag
            AddHandler chkBArrayT(i).CheckStateChanged, ChkEvChkSChange
            chkBArrayT(i).Font = FandS.NFontSize(chkBArrayT(i).Font, 9.0F * FntRatio / 10)
            chkBArrayT(i).Height = CInt(16 * FntRatio / 10 / GSngSysFntHRatio)
            chkBArrayT(i).Width = CInt(chkBArrayT(0).Width * FntRatio / 10 - (CShort(FntRatio <> 10) * 50 + CShort(FntRatio = 13) * 280) / 15)


            If Len(Trim(Teach(i).strName)) >= 6 Then
                chkBArrayT(i).Font = FandS.NFontSize(chkBArrayT(i).Font, chkBArrayT(i).Font.SizeInPoints - 2)
                If Len(Trim(Teach(i).strName)) >= 9 Then
                    chkBArrayT(i).Font = FandS.NFontSize(chkBArrayT(i).Font, chkBArrayT(i).Font.SizeInPoints - 1.5)
                End If
            End If
            If txtSenPrin IsNot Nothing AndAlso txtEvKeyPress IsNot Nothing AndAlso txtEvLeave IsNot Nothing AndAlso txtEvEnter IsNot Nothing Then
                txtSenPrin(i).Font = FandS.NFontSize(txtSenPrin(i).Font, 7.5F * FntRatio / 10)
                txtSenPrin(i).Width = CInt(txtSenPrin(0).Width * (10 + FntRatio) / 20 * 5 / 4)
                txtSenPrin(i).Top = chkBArrayT(i).Top
                txtSenPrin(i).Left = chkBArrayT(i).Left - txtSenPrin(i).Width
                txtSenPrin(i).Visible = Int((i - 1) / PagePer) + 1 = PageNow
                txtSenPrin(i).TabIndex = i
                txtSenPrin(i).Height = CInt(15 * FntRatio / 10 / GSngSysFntHRatio)
                RemoveHandler txtSenPrin(i).KeyPress, txtEvKeyPress
                RemoveHandler txtSenPrin(i).Leave, txtEvLeave
                RemoveHandler txtSenPrin(i).Enter, txtEvEnter
                txtSenPrin(i).Text = CStr(TargetTBL(i)._order)
                AddHandler txtSenPrin(i).KeyPress, txtEvKeyPress
                AddHandler txtSenPrin(i).Leave, txtEvLeave
                AddHandler txtSenPrin(i).Enter, txtEvEnter
            End If
        Next i

        ' Hides boxes from gintTeach + 1 to gintTMAX, and only when the array reaches that index.
        If gintTeach < filedefine.gintTMAX Then
            If chkBArrayT IsNot Nothing Then
                If chkBArrayT.Length > filedefine.gintTMAX Then
                    For i = gintTeach + 1 To filedefine.gintTMAX
                        chkBArrayT(i).Visible = False
                    Next
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' Measures length in Shift-JIS bytes, where full-width characters take two. It cuts only text
    ''' that is over RistrictBytes and also has more than 12 characters or more than 20 bytes, so
    ''' ten full-width characters (20 bytes) stay whole.
    ''' </summary>
    Public Sub ReduceTextLength(ByRef CntrolARRAY() As Control, Optional RistrictBytes As Integer = 16)
        Dim vstr As String = ""
        ' Any exception, such as a Nothing element or an unavailable encoding, ends the loop
        ' silently and leaves later controls unchanged.
        Try
            Dim Enc As System.Text.Encoding = _
                System.Text.Encoding.GetEncoding("shift-jis")
            Dim VBytes As Integer
            For Each x As Control In CntrolARRAY
                vstr = x.Text

                VBytes = Enc.GetBytes(vstr).Length
                If VBytes > RistrictBytes Then
                    If vstr.Length > 12 OrElse VBytes > 20 Then
                        ' Characters are dropped from the end until the text fits. Eleven
                        ' full-width characters (22 bytes) keep eight (16 bytes), and the added
                        ' "..." leaves the result three bytes over the limit.
                        Do Until Enc.GetBytes(vstr).Length <= RistrictBytes
                            vstr = vstr.Substring(0, vstr.Length - 1)
                        Loop
                        vstr = vstr & "..."
                        x.Text = vstr
                    End If
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub
End Module
