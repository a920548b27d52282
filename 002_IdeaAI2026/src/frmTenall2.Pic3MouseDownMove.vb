' Handles mouse input on Pic3, a strip of cells drawn from the NOKORI list, where entry Nstart
' plus the column under the pointer is the one hit and NOKORI(0).intNum holds the last valid
' index. Pic3_MouseDown copies the hit entry into TeDDS, clones it into TeMigi and TeBlue, and on
' a right click runs sTeianGO. It then paints a cursor-sized bitmap with teacher, subject and
' class names and turns it into NewIcn. Pic3_MouseMove relies on that TeDDS selection and on the
' press point curNokMX/curNokMY saved by MouseDown: once the left button has moved far enough it
' starts a drag and redraws rows of Pic1; otherwise it shows a tooltip for the cell under the
' pointer.
Partial Public Class frmTenall2
    Inherits System.Windows.Forms.Form

    Private Sub Pic3_MouseDown(eventSender As System.Object, eventArgs As System.Windows.Forms.MouseEventArgs) Handles Pic3.MouseDown
        'Pic3が選択されたとき
        Static Nakami As Boolean

        ' MouseButtons.Left, Right and Middle are &H100000, &H200000 and &H400000, so the integer
        ' division yields 1, 2 or 4; the right-click branch below tests for 2.
        Dim Button As Integer = eventArgs.Button \ &H100000
        ' A VB comparison gives True as -1, so Abs turns the Shift test into 1 when Shift is held
        ' and 0 otherwise.
        Dim shift As Integer = System.Math.Abs(CInt((System.Windows.Forms.Control.ModifierKeys And System.Windows.Forms.Keys.Shift) = System.Windows.Forms.Keys.Shift))
        Dim X As Single = CType(eventArgs.X, Single)
        Dim Y As Single = CType(eventArgs.Y, Single)

        Dim i As Integer
        Dim intNnokori As Integer
        Dim intL As Integer, intR As Integer
        Dim tmpFont As Font, tmpColor As Color

        mouseDowned = True
        If Nakami Then
            Pic3_DoubleClick(eventSender, eventArgs)
            Nakami = False
        Else
            Nakami = True
            If eventArgs.Button = MouseButtons.Middle Then
                Me.OnActivated(New System.EventArgs())
                Nakami = False
                Exit Sub
            End If
            If IsRestrictedWindow Then
                Me.OnActivated(New System.EventArgs())
                Nakami = False
                Exit Sub
            End If
            ' Both selection records are cleared before any early exit, so a click that selects
            ' nothing leaves TeDDS empty and MouseMove will not start a drag.
            sTeTCRTClear(TeDDS)
            sTeTCRTClear(TeDDD)
            TeDDS.sSJ = 0
            TeMigi = TenaDDSClones(TeDDS)

            On Error Resume Next
            '授業選択処理で手前の授業に重なった先の授業を選択

            curOptLesxN = Int(X / (Pic3.Width / iNokoriDisp))
            curNokMX = X
            curNokMY = Y

            If curOptLesxN < 0 Then
                curOptLesxN = 0
            End If

            TeDDS.sDD = 0
            TeDDS.sHH = 0
            TeDDS.Shift = shift

            ' Clicking past the last used entry clears the selection and publishes the empty
            ' record to TeMigi.
            If Nstart + curOptLesxN > NOKORI(0).intNum Then
                TeDDS.sCC = 0
                TeDDS.sTT = 0 : TeDDS.sLL = 0 : TeDDS.sRR = 0 : TeDDS.sTC = 0
                TeMigi = TenaDDSClones(TeDDS)
                Nakami = False
                Exit Sub
            Else
                i = Nstart + curOptLesxN
                TeDDS.sTC = 9
                TeDDS.sTT = NOKORI(i).intT
                TeDDS.sCC = NOKORI(i).intC

                ' -(gintUsers = 1) is 1 when gintUsers is 1 (True is -1) and 0 otherwise, so
                ' teacher 0 is accepted only when gintUsers is not 1; any class outside
                ' 1..gintClass also clears the selection.
                If TeDDS.sCC < 1 OrElse TeDDS.sCC > gintClass OrElse TeDDS.sTT < -(gintUsers = 1) OrElse TeDDS.sTT > gintTeach Then
                    'データがクラスがないのにたまたまクラスが入っている場合がある
                    TeDDS.sCC = 0
                    TeDDS.sTT = 0 : TeDDS.sLL = 0 : TeDDS.sRR = 0 : TeDDS.sTC = 0
                    TeMigi = TenaDDSClones(TeDDS)
                    Nakami = False
                    Exit Sub
                End If
                TeDDS.sJJ = NOKORI(i).intNum
                TeDDS.sjNUM = NOKORI(i).intJnum
                TeDDS.sKnum = NOKORI(i).intKnum
                TeDDS.sCC = NOKORI(i).intC : TeDDS.sRR = NOKORI(i).intR : TeDDS.sLL = NOKORI(i).intL
                TeDDS.sTT = NOKORI(i).intT
                TeDDS.sSJ = NOKORI(i).Ktype + 1
                TeDDS.sLEN = NOKORI(i).intLEN
                TeDDS.JNO = NOKORI(i).intJ

                ' sHH was reset to 0 above, so it becomes max(0, sjNUM - sKnum); for example sjNUM
                ' 3 and sKnum 2 give sHH 1, and sKnum is then aligned to sjNUM.
                If TeDDS.sLEN > 1 And TeDDS.sjNUM <> TeDDS.sKnum Then
                    TeDDS.sHH = TeDDS.sHH + TeDDS.sjNUM - TeDDS.sKnum
                    If TeDDS.sHH < 0 Then
                        TeDDS.sHH = 0
                    End If
                    TeDDS.sKnum = TeDDS.sjNUM
                End If

                TeMigi = TenaDDSClones(TeDDS)

                ' On a right click the selection is passed to sTeianGO at once; gintSIKO is forced
                ' to 1 only for that call and restored afterwards.
                If Button = 2 Then
                    TeachTeNaMode = 2
                    TEACHTeNA.intSJ = TeDDS.sSJ
                    TEACHTeNA.intNum = TeDDS.sJJ
                    TEACHTeNA.intJnum = TeDDS.sjNUM
                    TEACHTeNA.intKnum = TeDDS.sKnum
                    TEACHTeNA.intLEN = TeDDS.sLEN
                    TEACHTeNA.intSDD = TeDDS.sDD
                    TEACHTeNA.intSHH = TeDDS.sHH
                    TEACHTeNA.intDDD = 0
                    TEACHTeNA.intDHH = 0
                    intNnokori = gintSIKO
                    gintSIKO = 1
                    sTeianGO(TEACHTeNA, TenaARI, AnnNo, AnnNo2)

                    gintSIKO = intNnokori
                End If

                TeBlue = TenaDDSClones(TeDDS)

                ' The drag cursor bitmap is sized to the system cursor (Mono gives the standard cursors 0 x 0).
                DispIcn = New Bitmap(SystemInformation.CursorSize.Width, SystemInformation.CursorSize.Height)

                GRPICN = Graphics.FromImage(DispIcn)
                GRPICN.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
                tmpFont = CType(Pic3.Font.Clone, Font)
                tmpColor = Pic3.ForeColor

                intL = curOptLesxN + Nstart
                intR = 0

                ' Frame code is 10 for Ktype 0 and 30 otherwise, plus 2 when the lesson spans more
                ' than one slot, giving 10, 12, 30 or 32; iSJ, iJJ and iSS are set to match before
                ' GnumSort uses the code.
                If NOKORI(intL).Ktype = 0 Then
                    intR = 10  '枠１
                    iSJ = 1
                    iJJ = NOKORI(intL).intNum
                    iSS = 0
                Else
                    intR = 30 '枠３
                    iSJ = 2
                    iJJ = 0
                    iSS = NOKORI(intL).intNum
                End If

                If NOKORI(intL).intLEN > 1 Then
                    intR = intR + 2  '枠1,2
                End If

                GnumSort(intR)

                ' TeBlue was cloned from the record filled from this same entry, so the test
                ' passes whenever sJJ is non-zero; VB's And evaluates every operand.
                If intL <= NOKORI(0).intNum And TeBlue.sJJ <> 0 And TeBlue.sJJ = NOKORI(intL).intNum And TeBlue.sjNUM = NOKORI(intL).intJnum Then
                    If NOKORI(intL).Ktype = 0 Then
                        intR = 10  '枠１
                        iSJ = 1
                        iJJ = NOKORI(intL).intNum
                        iSS = 0
                    Else
                        intR = 30 '枠３
                        iSJ = 2
                        iJJ = 0
                        iSS = NOKORI(intL).intNum
                    End If

                    If NOKORI(intL).intLEN > 1 Then
                        intR = intR + 2 '枠1,2
                    End If
                    iCC = NOKORI(intL).intC : iRR_Renamed = NOKORI(intL).intR : iLL = NOKORI(intL).intL : iTT = NOKORI(intL).intT
                    GnumSort(intR)

                    If intR <> 0 Then
                        ' The frame picked by intR is painted first so the three text rows are
                        ' drawn over it.
                        Call PRcaMaker(ClsO(intR), GRPICN, 0, 0, Me.Cursor.Size.Width, Me.Cursor.Size.Height)
                    End If

                    ' A colour flag of 0 draws the text in black; otherwise the stored OLE colour
                    ' of the teacher, subject or class is used.
                    If gintTColorFlg = 0 Then
                        tmpColor = Color.Black
                    Else
                        tmpColor = System.Drawing.ColorTranslator.FromOle(Teach(iTT).lngColor)
                    End If

                    tmpFont = FandS.CFontSize(tmpFont, (Me.Cursor.Size.Height / 58.0F) * gintFontRatio)
                    ' Teacher names of 4 or more characters shrink to size × 3 / length, so a 10
                    ' pt font with a 6-character name becomes 5 pt.
                    If Teach(iTT).strName.Length >= 4 Then
                        tmpFont = FandS.NFontSize(tmpFont, tmpFont.SizeInPoints / Teach(iTT).strName.Length * 3)
                    End If

                    Call GRPDrawstring(Trim(Teach(iTT).strName), GRPICN, tmpFont, tmpColor, 1, 1)


                    tmpFont = FandS.CFontSize(tmpFont, (Me.Cursor.Size.Height / 58.0F) * gintFontRatio)
                    ' The middle row, at one third of the cursor height, shows the choice name
                    ' from fstrSSName when iSJ is 2 and the lesson name otherwise.
                    If iSJ = 2 Then
                        If gintSColorFlg = 0 Then
                            tmpColor = Color.Black
                        Else
                            tmpColor = System.Drawing.ColorTranslator.FromOle(Sentaku(iSS).lngColor)
                        End If
                        Dim strTmp As String = fstrSSName(NOKORI(intL).intNum, NOKORI(intL).intJnum, NOKORI(intL).intT, 0, 0)
                        If strTmp.Length >= 5 Then
                            tmpFont = FandS.CFontSize(tmpFont, (CSng(Me.Cursor.Size.Width) / CSng(strTmp.Length)))
                        End If
                        Call GRPDrawstring(strTmp, GRPICN, tmpFont, tmpColor, 1, Me.Cursor.Size.Height / 3.0F)
                    Else
                        If gintLColorFlg = 0 Then
                            tmpColor = Color.Black
                        Else
                            tmpColor = System.Drawing.ColorTranslator.FromOle(Lesson(iLL).lngColor)
                        End If

                        If Lesson(iLL).strName.Length >= 5 Then
                            tmpFont = FandS.CFontSize(tmpFont, (CSng(Me.Cursor.Size.Width) / CSng(Lesson(iLL).strName.Length))) 'フォントサイズ調整
                        End If
                        Call GRPDrawstring(Trim(Lesson(iLL).strName), GRPICN, tmpFont, tmpColor, 1, Me.Cursor.Size.Height / 3.0F)
                    End If

                    ' The class name goes on the last row at two thirds of the height, with the
                    ' font reset to the base size first.
                    tmpFont = FandS.CFontSize(tmpFont, (Me.Cursor.Size.Height / 58.0F) * gintFontRatio)
                    If gintCColorFlg = 0 Then
                        tmpColor = Color.Black
                    Else
                        tmpColor = System.Drawing.ColorTranslator.FromOle(Class_Renamed(iCC).lngColor)
                    End If
                    If Len(Trim(Class_Renamed(iCC).strName)) > 4 Then
                        tmpFont = FandS.CFontSize(tmpFont, ((((Me.Cursor.Size.Width - 1) / 18) / 3) * gintFontRatio * 3 / Len(Trim(Class_Renamed(iCC).strName))))
                        'フォントサイズ調整
                    End If
                    Call GRPDrawstring(Trim(Class_Renamed(iCC).strName), GRPICN, tmpFont, tmpColor, 1, (Me.Cursor.Size.Height / 3.0F * 2.0F))

                    tmpFont = FandS.CFontSize(tmpFont, (Me.Cursor.Size.Height / 58.0F) * gintFontRatio)
                End If

                Call PRLNMaker(GRPICN, 0, 0, Me.Cursor.Size.Width, Me.Cursor.Size.Width, RGB(0, 0, 255), 2)
                ' IcnMakeT2 turns the finished bitmap into NewIcn.
                Call IcnMakeT2(NewIcn, DispIcn, Me)
                Nakami = False

                ' A right press redraws through Disp0(0); any other button repaints the whole
                ' form.
                If eventArgs.Button = MouseButtons.Right Then
                    Call Disp0(0)
                Else
                    Call frmTenall2_Paint(Me)
                End If
            End If
        End If
    End Sub


    Private Sub Pic3_MouseMove(eventSender As System.Object, eventArgs As System.Windows.Forms.MouseEventArgs) Handles Pic3.MouseMove
        ' Re-entrancy guard: DoEvents near the end can raise another MouseMove before this one
        ' finishes, and such nested calls return at once.
        Static Nakami As Boolean

        If TimerP Then Exit Sub

        ' Reads the live button state rather than the event's, with the same scaling as in
        ' MouseDown, so 1 means the left button is held.
        Dim Button As Integer = System.Windows.Forms.Control.MouseButtons \ &H100000
        Dim shift As Integer = System.Math.Abs(CInt((System.Windows.Forms.Control.ModifierKeys And System.Windows.Forms.Keys.Shift) = System.Windows.Forms.Keys.Shift))
        Dim X As Single = CType(eventArgs.X, Single)
        Dim Y As Single = CType(eventArgs.Y, Single)

        Dim intLesx As Integer
        Dim lretu As Integer, Gyou As Integer
        Dim intC As Integer, intL As Integer, intR As Integer, intNum As Integer
        Dim Ri As Integer
        Dim strMseage As String

        If Nakami Then Exit Sub
        Nakami = True

        ' The pointer is captured only while it is strictly inside Pic3 and gintDAME is not 1.
        If X > 0 And X < Pic3.Width And Y > 0 And Y < Pic3.Height And gintDAME <> 1 Then
            Pic3.Capture = True
        Else
            Pic3.Capture = False
            Nakami = False
            Exit Sub
        End If
        If Me IsNot mdi2020.Instance.ActiveMdiChild Then
            Pic3.Capture = False
        End If

        On Error Resume Next
        If Me.Enabled = False Then
            Nakami = False : Exit Sub
        End If

        If gintDAME = 1 Then
            Nakami = False : Exit Sub
        End If

        If X <= 0 OrElse Y <= 0 Then
            ToolTip1.SetToolTip(Pic3, "")
            Nakami = False : Exit Sub
        End If
        If Pic1.Image Is Nothing Then
            Nakami = False : Exit Sub
        End If

        Dim GRP1 As System.Drawing.Graphics
        On Error Resume Next

        ' Every exit after this point disposes GRP1; the exits above return before it exists.
        GRP1 = Graphics.FromImage(Pic1.Image)


        If TeDDS.sCC <> 0 AndAlso TeDDS.sLL <> 0 AndAlso Button = 1 Then

            ' A drag starts only after the pointer moves more than 10 px along either axis from
            ' the press point; a press at (100,40) and a move to (105,52) qualifies because dy is
            ' 12.
            If Math.Abs(curNokMX - X) > 10 OrElse Math.Abs(curNokMY - Y) > 10 Then
                '少し移動したらドラッグスタート
                Pic3DGI = New Cursor(PictIcnDrg.Handle)
                System.Windows.Forms.Cursor.Current = PictIcnDrg

                ' Same sTeianGO request as the right click in MouseDown, again with gintSIKO
                ' forced to 1 only for the call.
                TeachTeNaMode = 2
                TEACHTeNA.intSJ = TeDDS.sSJ
                TEACHTeNA.intNum = TeDDS.sJJ
                TEACHTeNA.intJnum = TeDDS.sjNUM
                TEACHTeNA.intKnum = TeDDS.sKnum
                TEACHTeNA.intLEN = TeDDS.sLEN
                TEACHTeNA.intSDD = TeDDS.sDD
                TEACHTeNA.intSHH = TeDDS.sHH
                TEACHTeNA.intDDD = 0
                TEACHTeNA.intDHH = 0
                Dim intNnokori As Integer = gintSIKO
                gintSIKO = 1
                sTeianGO(TEACHTeNA, TenaARI, AnnNo, AnnNo2)
                gintSIKO = intNnokori

                ' For each column 0..XMAX the row of the selected item is redrawn; the row is the
                ' teacher index or the class index, depending on which option button is checked,
                ' minus Ystart plus 1.
                For lretu = 0 To XMAX
                    If _Option1_0.Checked Then
                        Call Disp1(lretu, TeDDS.sTT - Ystart + 1, 0, GRP1)

                        If TeDDS.sSJ = 2 Then
                            ' A choice item (sSJ 2) also redraws the row of every CRLT entry
                            ' linked to it.
                            For Ri = 1 To Sentaku(TeDDS.sJJ).intCRLTMAX
                                Call Disp1(lretu, Sentaku(TeDDS.sJJ).CRLT(Ri).intT - Ystart + 1, 0, GRP1)
                            Next
                        End If
                    Else
                        If _Option1_1.Checked Then
                            Call Disp1(lretu, TeDDS.sCC - Ystart + 1, 0, GRP1)

                            If TeDDS.sSJ = 2 Then
                                For Ri = 1 To Sentaku(TeDDS.sJJ).intCRLTMAX
                                    Call Disp1(lretu, Sentaku(TeDDS.sJJ).CRLT(Ri).intC - Ystart + 1, 0, GRP1)
                                Next
                            End If
                        Else
                            If _Option1_2.Checked Then
                                ' In room mode the row is found by a linear search of vRoomNo(1,
                                ' ·); if no room matches, Gyou finishes at vRoomNo(0, 0) + 1.
                                For Gyou = 1 To vRoomNo(0, 0)
                                    If TeDDS.sRR = vRoomNo(1, Gyou) Then
                                        Exit For
                                    End If
                                Next
                                Call Disp1(lretu, Gyou - Ystart + 1, 0, GRP1)

                                If TeDDS.sSJ = 2 Then
                                    For Ri = 1 To Sentaku(TeDDS.sJJ).intCRLTMAX
                                        For Gyou = 1 To vRoomNo(0, 0)
                                            If Sentaku(TeDDS.sJJ).CRLT(Ri).intR = vRoomNo(1, Gyou) Then
                                                Exit For
                                            End If
                                        Next
                                        Call Disp1(lretu, Gyou - Ystart + 1, 0, GRP1)
                                    Next
                                End If
                                ' When gSPFlgDG is 5, every visible row 1..YMAX is redrawn using
                                ' the value fRGuide returns for that cell.
                                If gSPFlgDG = 5 Then
                                    For Gyou = 1 To YMAX
                                        Call Disp1(lretu, Gyou, fRGuide(lretu, Gyou, TeDDS.sSJ, TeDDS.sJJ, _Option1_2.Checked, Ystart, Xstart, vRoomNo), GRP1)
                                    Next Gyou
                                End If

                            End If
                        End If
                    End If

                Next
                Pic1.Refresh()
                GRP1.Dispose()
                Nakami = False
                ' While dragging, the tooltip update below is skipped.
                Exit Sub
            End If
        Else
            If TeDDS.sCC = 0 And TeDDS.sTT = 0 Then

                TeDDS.sCC = 0
                TeDDS.sTT = 0 : TeDDS.sTC = 0
            End If
        End If

        ' Same column mapping as MouseDown; a column past the last entry clears the tooltip.
        intLesx = Int(X / (Pic3.Width / iNokoriDisp))
        If Nstart + intLesx > NOKORI(0).intNum Then '授業の存在しないところをマウスしたとき
            ToolTip1.SetToolTip(Pic3, "")
            GRP1.Dispose()
            Nakami = False
            Exit Sub
        End If

        Gyou = NOKORI(Nstart + intLesx).intT
        intC = NOKORI(Nstart + intLesx).intC
        intL = NOKORI(Nstart + intLesx).intL

        intR = NOKORI(Nstart + intLesx).intR
        intNum = NOKORI(Nstart + intLesx).intNum
        ' Entries with Ktype 1 show the choice name with the lesson name in parentheses; all
        ' others show the lesson name alone.
        If NOKORI(Nstart + intLesx).Ktype <> 1 Then
            strMseage = "先生:" & Trim(Teach(Gyou).strName) & "、ｸﾗｽ:" & Trim(Class_Renamed(intC).strName) &
                    "、科目:" & Trim(Lesson(intL).strName) & "、教室:" & Trim(Room(intR).strName)
        Else
            strMseage = "先生:" & Trim(Teach(Gyou).strName) & "、ｸﾗｽ:" & Trim(Class_Renamed(intC).strName) &
                 "、科目:" & Trim(Sentaku(intNum).strName) & "(" & Trim(Lesson(intL).strName) & ")、教室:" & Trim(Room(intR).strName)
        End If
        ToolTip1.SetToolTip(Pic3, strMseage)
        ' subSDisp gets the class index when _Option1_0 is checked and the teacher index
        ' otherwise.
        If _Option1_0.Checked Then
            Call subSDisp(intC)
        Else
            Call subSDisp(Gyou)
        End If
        ' Pending window messages are processed here, which is why the Nakami guard above is
        ' needed.
        System.Windows.Forms.Application.DoEvents()
        GRP1.Dispose()
        Nakami = False

    End Sub

End Class
