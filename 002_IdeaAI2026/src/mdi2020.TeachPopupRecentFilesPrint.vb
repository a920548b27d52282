' Handles the right-click commands that cut, delete, insert and paste teacher entries, which live
' in the parallel arrays Teach and InTeach2020, with gintTeach as the last used index and
' popTINDEX as the clicked slot. Cut saves the entry in popTeach and popInTeach and sets cutTFLG,
' and a later insert or paste reads that state, so cut must come first for the original entry to
' return. Each edit refreshes the views and sets gintUpdateFlg, which RecentOpen reads before
' loading a recent file. The rest of the class opens recent files named in the registry, runs the
' auto-save timer, remembers a maximized MDI child, and chooses the print routine for each page.
Option Explicit On

Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D

Partial Public Class mdi2020
    Inherits System.Windows.Forms.Form
    ''　2026年用　1月13日作成

    Public Sub popTCUT_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popTCUT.Click
        ' Every edit command bumps TesuCNT and ItteCount and sets gintUpdateFlg to 1, so
        ' RecentOpen will offer to save before it loads another file.
        TesuCNT += 1  '２月２８日
        ItteCount += 1
        gintUpdateFlg = 1
        popTPASTE.Enabled = True
        ' The entry is copied out before the shift below overwrites its slot; cutTFLG = 1 lets a
        ' later insert or paste bring it back with its number and InTeach2020 data.
        popTeach = Teach(popTINDEX).Clones
        popInTeach = InTeach2020(popTINDEX).Clones
        cutTFLG = 1
        Try
            Dim I As Integer
            Dim J

            ' Entries after the cut slot move down one place, and sItteT gets each index before
            ' that slot is overwritten. Example: gintTeach = 5 and popTINDEX = 2 copy slots 3, 4
            ' and 5 into 2, 3 and 4, then gintTeach becomes 4. The arrays keep their size, so slot
            ' 5 still holds the old entry, past gintTeach.
            If popTINDEX < gintTeach Then
                For I = popTINDEX + 1 To gintTeach
                    sItteT(I - 1)
                    Teach(I - 1) = Teach(I).Clones
                    InTeach2020(I - 1) = InTeach2020(I).Clones
                    InTeach2020(I - 1) = InTeach2020(I).Clones

                Next
                sItteT(gintTeach)

                gintTeach = gintTeach - 1
            Else
                sItteT(gintTeach)
                gintTeach = gintTeach - 1

            End If

            ' Cut stays disabled until delete, insert or paste turns it back on, so only one cut
            ' entry is held at a time. The insert label reads 挿入 while it is held.
            popTCUT.Enabled = False
            popTINS.Text = "挿入"
            ' If the current point now lies past the last entry, frmTeachA's Command3 handler runs
            ' with its _Command3_1 button.
            If gcurPoint > gintTeach Then
                Call frmTeachA.Instance.Command3_Click(frmTeachA.Instance._Command3_1, New System.EventArgs())
            End If

            ' J is untyped, so frmTeachS_DoubleClick is bound at run time. Only children named frmTeachS
            ' get the call.
            For Each J In Me.MdiChildren
                If "frmTeachS" = J.Name Then
                    J.frmTeachS_DoubleClick(J, New System.EventArgs())
                End If
            Next
            sfrmPaintALL()
            UpdateTJAJS()
        Catch ex As Exception
        End Try
    End Sub
    Public Sub popTDEL_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popTDEL.Click
        If cutTFLG = 1 Then ReNumTeach()
        TesuCNT += 1  '２月２８日
        ItteCount += 1
        gintUpdateFlg = 1

        Dim I As Integer
        Try

            ' The same down-shift as in cut, without saving the removed entry.
            If popTINDEX < gintTeach Then
                For I = popTINDEX + 1 To gintTeach
                    sItteT(I - 1)
                    Teach(I - 1) = Teach(I).Clones
                    InTeach2020(I - 1) = InTeach2020(I).Clones
                    InTeach2020(I - 1) = InTeach2020(I).Clones
                Next

                sItteT(gintTeach)
                gintTeach = gintTeach - 1
            Else
                sItteT(gintTeach)
                gintTeach = gintTeach - 1
            End If
            popTCUT.Enabled = True
            popTINS.Text = "新規挿入"
            cutTFLG = 0
            If gcurPoint > gintTeach Then
                Call frmTeachA.Instance.Command3_Click(frmTeachA.Instance._Command3_1, New System.EventArgs())
            End If

            ' Only delete calls sJSSETALL(True) after renumbering.
            ReNumTeach()
            sJSSETALL(True)
            sfrmPaintALL()
            UpdateTJAJS()
        Catch ex As Exception
        End Try
    End Sub
    Public Sub popTINS_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popTINS.Click
        Dim I As Integer
        Try
            TesuCNT += 1  '２月２８日
            ItteCount += 1
            gintUpdateFlg = 1
            ' sItteT gets the index of the slot about to be added before the count is raised.
            sItteT(gintTeach + 1)

            gintTeach = gintTeach + 1
            ' ReDim Preserve keeps existing entries and leaves one spare slot past the new last
            ' index. Example: gintTeach 5 becomes 6 and the arrays are resized to upper bound 7.
            ReDim Preserve Teach(gintTeach + 1)
            ReDim Preserve InTeach2020(gintTeach + 1)
            If popTINDEX < gintTeach Then
                ' The shift runs from the top down, so each entry is copied up before its own slot
                ' is overwritten. With gintTeach = 6 and popTINDEX = 2, slots 5 to 2 move to 6 to
                ' 3, and slot 2 is then filled below.
                For I = gintTeach To popTINDEX + 1 Step -1
                    sItteT(I - 1)
                    Teach(I) = Teach(I - 1).Clones
                    InTeach2020(I) = InTeach2020(I - 1).Clones

                Next
            End If
            ' When cutTFLG is 1, the cut entry goes back with its number and InTeach2020 data; at 2,
            ' as in paste, a copy numbered with the new count gets "(複写)" and empty InTeach2020
            ' data. Otherwise a new entry with default values is made. ReNumTeach below corrects intNum.
            If cutTFLG <> 0 Then
                Teach(popTINDEX) = popTeach.Clones
                InTeach2020(popTINDEX) = popInTeach.Clones
                If cutTFLG <> 1 Then
                    Teach(popTINDEX).intNum = gintTeach
                    Teach(popTINDEX).strName = Trim(Teach(popTINDEX).strName) & "(複写)"
                    InTeach2020(popTINDEX) = New TblIN2020(True)
                End If
                cutTFLG = 0
            Else
                ' A new entry takes the current GintGakkoFLG school value, a clone of
                ' gintKihon.iNM, length 1 and the name 新規 in all three name fields.
                Teach(popTINDEX) = New tblTeach(True)
                Teach(popTINDEX).intNum = gintTeach
                Teach(popTINDEX).intSchool = GintGakkoFLG

                Teach(popTINDEX).iOPT.iNM = gintKihon.iNM.Clone
                Teach(popTINDEX).intLEN = 1 ' LengthOfLesson
                Teach(popTINDEX).strName = "新規"
                Teach(popTINDEX).strName1 = "新規"
                Teach(popTINDEX).strName2 = "新規"
                InTeach2020(popTINDEX) = New TblIN2020(True)
            End If
            popTCUT.Enabled = True
            popTINS.Text = "新規挿入"
            ' cutTFLG is cleared on both paths, so a held cut entry can be inserted only once.
            cutTFLG = 0
            ReNumTeach()
            sfrmPaintALL()
            UpdateTJAJS()

        Catch ex As Exception
        End Try
    End Sub

    Public Sub popTOPEN_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popTOPEN.Click
        frmTeachA.Instance.Picture1_DoubleClick(frmTeachA.Instance.Picture1(popTINDEX), New System.EventArgs())
    End Sub
    ''' <summary>
    ''' Paste has no Try block, so an exception here reaches the caller.
    ''' </summary>
    Public Sub popTPASTE_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popTPASTE.Click
        TesuCNT += 1  '２月２８日
        ItteCount += 1
        gintUpdateFlg = 1
        ' Paste overwrites the clicked slot in place and does not shift entries or change
        ' gintTeach.
        sItteT(popTINDEX)

        ' A copied entry keeps the target slot's intNum. A cut entry keeps its own number and its
        ' saved InTeach2020 data.
        Dim s = Teach(popTINDEX).intNum
        Teach(popTINDEX) = popTeach.Clones
        If cutTFLG <> 1 Then
            Teach(popTINDEX).intNum = s
            Teach(popTINDEX).strName = Trim(Teach(popTINDEX).strName) & "(複写)"
            InTeach2020(popTINDEX) = New TblIN2020(True)
        Else
            InTeach2020(popTINDEX) = popInTeach.Clones
        End If
        popTCUT.Enabled = True
        popTINS.Text = "新規挿入"
        cutTFLG = 0
        ' popInTeach is emptied but popTeach is kept. With cutTFLG now 0, a second paste gives
        ' another "(複写)" copy with empty InTeach2020 data.
        popInTeach = New TblIN2020(True)
        ReNumTeach()
        sfrmPaintALL()
        UpdateTJAJS()


    End Sub
    Private Sub popupKmenu_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles PopupKmenu.Opening
        ' Paste and copy-insert on this menu are offered only while cutJFLG is nonzero.
        If cutJFLG = 0 Then
            popKPASTE.Enabled = False
            popKCINS.Enabled = False
        Else
            popKPASTE.Enabled = True
            popKCINS.Enabled = True

        End If
    End Sub

    Public Sub popupLesson_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles PopupLesson.Click

    End Sub

    Public Sub popupRoom_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles PopupRoom.Click

    End Sub

    Public Sub popupSentakuA_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles PopupSentakuA.Click

    End Sub

    Public Sub popupSJyugyo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles PopupSJyugyo.Click

    End Sub

    Public Sub popupTeach_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles PopupTeach.Click

    End Sub


    Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
        ' Static keeps the tick count between calls. Setting gintSaveAuto to 0 or less resets the
        ' count.
        Static STCCount As Integer
        If gintSaveAuto > 0 Then
            STCCount += 1
        Else

            STCCount = 0
            Exit Sub
        End If
        ' The save runs after gintSaveAuto * 10 ticks. For example, gintSaveAuto = 3 saves on the
        ' 30th tick. While gintDAME is nonzero the count keeps rising, so the save runs on the
        ' first tick after gintDAME returns to 0.
        If gintSaveAuto * 10 <= STCCount And gintDAME = 0 Then
            STCCount = 0

            Call subSaveAuto()

        End If
    End Sub
    Private Sub sWindowSave()
        frmNameBAK = ""
        WStateBAK = 0
        Dim J
        For Each J In Me.MdiChildren
            ' A WindowState above 1 is Maximized. Only the first maximized child is recorded.
            If J.WindowState > 1 Then
                frmNameBAK = J.Name
                WStateBAK = J.WindowState
                Exit Sub
            End If

        Next

    End Sub
    Private Sub sWindowLoad()
        Dim J
        ' The saved name and state are cleared only when a child with that name is found.
        ' Otherwise they stay for the next call.
        If frmNameBAK <> "" Then

            For Each J In Me.MdiChildren
                If J.Name = frmNameBAK Then
                    J.BringToFront()
                    J.WindowState = WStateBAK
                    frmNameBAK = ""
                    WStateBAK = 0
                    Exit For
                End If

            Next

        End If

    End Sub
    Public Sub MRecent_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MRecent.Click
        Dim SS As Short
        ' The menu item's MergeIndex holds the recent-list slot that is passed to RecentOpen.
        If Not sender.MergeIndex Is Nothing Then
            SS = sender.MergeIndex
        Else
            Exit Sub
        End If


        RecentOpen(SS)
    End Sub

    Public Sub MRecent_Keydown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Dim i1, i2 As Short
        Dim s As String
        i2 = 0

        If e.KeyCode <> System.Windows.Forms.Keys.Delete Then Exit Sub
        ' The scan starts at drop-down item 12. It takes the MergeIndex of the selected item whose
        ' name contains "MRecent".
        For i1 = 12 To menuFile.DropDownItems.Count - 1
            If menuFile.DropDownItems(i1).Selected = True Then
                s = menuFile.DropDownItems(i1).Name
                If InStr(s, "MRecent") <> 0 Then
                    i2 = menuFile.DropDownItems(i1).MergeIndex
                    Exit For
                Else
                    i2 = 0
                End If
            End If
        Next

        ' An index of 0 means no recent item was selected, so RegSort is not called.
        If i2 = 0 Then Exit Sub
        RegSort(i2)
    End Sub
    Private Sub popITIRAN_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PopITIRAN.MouseMove
        PopITIRAN.Capture = True
    End Sub
    Private Sub _windowitem_0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _windowitem_0.Click
        Me.LayoutMdi(MdiLayout.Cascade)
    End Sub
    Private Sub _windowitem_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _windowitem_1.Click
        Me.LayoutMdi(MdiLayout.TileHorizontal)
    End Sub
    Private Sub _windowitem_2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _windowitem_2.Click
        Me.LayoutMdi(MdiLayout.ArrangeIcons)
    End Sub

    Public Sub RecentOpen(ByVal index As Short)
        Static bolOpening As Boolean
        ' The static flag ignores a second open while one is running. Every exit path clears it.
        If bolOpening Then Exit Sub
        bolOpening = True
        Try
            Dim intRedo As Short
            ' gintItteFLG is set to 0 only for the duration of sItteCLEAR and then restored.
            intRedo = gintItteFLG
            gintItteFLG = 0
            sItteCLEAR()
            gintItteFLG = intRedo

            Dim intCheckSJ As Short

            Dim strNewPath As String
            intCheckSJ = subUNLoadAll()
            ' The path is read from the registry under application ideaAI2026T, section Recent,
            ' with the slot number as the key.
            strNewPath = GetSetting("ideaAI2026T", "Recent", index)
            subPutRecentFiles(strNewPath)
            RegSort(0)
            ' The save prompt comes after subUNLoadAll and before the tables are reset by
            ' subInitTBL.
            If gintUpdateFlg Then
                If MessageBox.Show(Instance, "現在の編集内容をファイルに保存しますか", "保存の確認", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then menuSaveAs_Click(menuSaveAs, New System.EventArgs())
            End If

            Call SeparatePathAndFile(strNewPath, gstrDataPathName, gstrDataFileName)
            subInitTBL()
            ' The test is case-insensitive. "plan.IDE" matches on its last three characters.
            ' "plan.idex" fails that test ("dex") but matches "idex" in its last four.
            If InStr(1, Microsoft.VisualBasic.Right(gstrDataFileName, 3), "ide", CompareMethod.Text) > 0 OrElse InStr(1, Microsoft.VisualBasic.Right(gstrDataFileName, 4), "idex", CompareMethod.Text) > 0 Then
                ' funGetIdeFile returning 0 counts as success and puts the file name in the title.
                If funGetIdeFile(strNewPath) = 0 Then
                    Text = "サクラのＡＩ時間割 2026 Pro 体験版　" & gstrDataFileName
                Else
                    Text = "サクラのＡＩ時間割 2026 Pro 体験版　(エラー)"
                    ' There is no Finally block, so the flag is cleared by hand before Exit Sub.
                    bolOpening = False
                    gintModeFLG = 0
                    Call subMenuSET()

                    Exit Sub
                End If
            Else
                ' Any other file is read with subGetiddFILE using the "HCLTSJ" argument, and 0
                ' means success.
                If subGetiddFILE(strNewPath, "HCLTSJ") = 0 Then
                    ' The name is rewritten so the next save uses the ide format. An ".idd" ending
                    ' becomes ".ide". Otherwise everything after the first dot is replaced:
                    ' "a.b.txt" becomes "a.ide". A name without a dot gets ".ide" added.
                    If LCase(Microsoft.VisualBasic.Right(gstrDataFileName, 4)) = ".idd" Then
                        Mid(gstrDataFileName, Len(gstrDataFileName) - 2, 3) = "ide"
                    ElseIf InStr(1, gstrDataFileName, ".", CompareMethod.Text) > 0 Then
                        gstrDataFileName = Microsoft.VisualBasic.Left(gstrDataFileName, InStr(1, gstrDataFileName, ".", CompareMethod.Text)) & "ide"
                    Else
                        gstrDataFileName = gstrDataFileName & ".ide"
                    End If
                    Text = "サクラのＡＩ時間割 2026 Pro 体験版　" & gstrDataFileName
                    MessageBox.Show(Instance, "このデータを新たに保存する際には、新しいファイル形式で保存されます。", "確認")
                Else
                    ' A damaged file ends as a failed .ide load does.
                    Text = "サクラのＡＩ時間割 2026 Pro 体験版　(エラー)"
                    bolOpening = False
                    gintModeFLG = 0
                    Call subMenuSET()
                    Exit Sub
                End If

                ' A file read this way is marked as changed, so leaving it later brings up the
                ' save prompt.
                gintUpdateFlg = 1

            End If
            ' SetREPandTena runs only after a successful load.
            SetREPandTena()
            bolOpening = False


        Catch ex As Exception
            bolOpening = False
        End Try


    End Sub

    Private Sub pdPrinter_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles pdPrinter.PrintPage
        Dim intpage As Integer

        ' When printing, the page is gintPrintPage, or gintPrintFrPage for a SomePages range.
        ' Otherwise gintViewPage is used.
        If GBolPrinter = True Then
            intpage = gintPrintPage
            If gintPrintRange = PrintRange.SomePages Then
                intpage = gintPrintFrPage
            End If

        Else
            intpage = gintViewPage
        End If

        ' PMRatio is the margin height over the page height. It is scaled again when the
        ' smaller-print option is on. Example: 1000 / 1100 gives about 0.909, and with
        ' GSngPrintBitSmaller = 0.9 this becomes about 0.818.
        If GintPrintBitSmall = 1 Then
            PMRatio = e.MarginBounds.Height / e.PageBounds.Height * GSngPrintBitSmaller
        Else
            PMRatio = e.MarginBounds.Height / e.PageBounds.Height
        End If
        e.Graphics.InterpolationMode = InterpolationMode.HighQualityBicubic

        ' gintPrnBANGO selects the report. Case 9 and any value not listed print nothing.
        Select Case gintPrnBANGO
            Case 1
                Call prnTeaOpt(e, intpage)
            Case 2
                Call prnClsOpt(e, intpage)
            Case 3
                Call prnSenOpt(e, intpage) '選択者用に　2010/12/29
            Case 4
                Call prnTeaKekaDisp(e, intpage)
            Case 5
                Call prnClsKekaDisp(e, intpage)
            Case 10
                Call prnRomKekaDisp(e, intpage)
            Case 54
                Call prnTeaKekaDispC(e, intpage)
            Case 55
                Call prnClsKekaDispC(e, intpage)
            Case 56
                Call prnRomKekaDispC(e, intpage)
            Case 6  'カラー印刷
                Call prnNokoriKeka(e, intpage)
            Case 7
                ' For cases 7, 8, 11, 12 and 13, gintTateFlg = 1 selects the T routine. Otherwise
                ' gintPRNALLFLG = 1 selects the A routine, and any other value selects the plain
                ' one.
                If gintTateFlg = 1 Then
                    Call prnTeaKekaRanT(e, intpage)
                Else
                    If gintPRNALLFLG = 1 Then     'テスト　修正　2016very10/18
                        Call prnTeaKekaRanA(e, intpage)
                    Else

                        Call prnTeaKekaRan(e, intpage)
                    End If
                End If
            Case 8
                If gintTateFlg = 1 Then
                    Call prnClsKekaRanT(e, intpage)
                Else
                    If gintPRNALLFLG = 1 Then     'テスト　修正　2016very10/18
                        Call prnClsKekaRanA(e, intpage)
                    Else

                        Call prnClsKekaRan(e, intpage)
                    End If

                End If

            Case 11
                If gintTateFlg = 1 Then
                    Call prnRomKekaRanT(e, intpage)
                Else
                    If gintPRNALLFLG = 1 Then     'テスト　修正　2016very10/18
                        Call prnRomKekaRanA(e, intpage)
                    Else

                        Call prnRomKekaRan(e, intpage)
                    End If

                End If

            Case 12
                If gintTateFlg = 1 Then
                    Call prnLsnKekaRanT(e, intpage)
                Else

                    If gintPRNALLFLG = 1 Then     'テスト　修正　2016very10/18
                        Call prnLsnKekaRanA(e, intpage)
                    Else

                        Call prnLsnKekaRan(e, intpage)
                    End If
                End If

            Case 13
                If gintTateFlg = 1 Then
                    Call prnCTKekaRanT(e, intpage)
                Else
                    If gintPRNALLFLG = 1 Then     'テスト　修正　2016very10/18
                        Call prnCTKekaRanA(e, intpage)
                    Else

                        Call prnCTKekaRan(e, intpage)
                    End If

                End If

            Case 9
        End Select
    End Sub

    Private Sub menuKantanG_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menuKantanG.Click
        ' The wizard opens modally with this form as its owner. The data-entry form at 488 opens
        ' modelessly.
        frmSetteiWZ3.Instance.ShowDialog(Me)
    End Sub

    Private Sub menuKantanDE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuKantanDE.Click
        frmTsuika.Instance.Show()
    End Sub
    ''2024年12月

    Private Delegate Sub B()
    Private Sub menuchekSJ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuchekSJ.Click
        ' BeginInvoke posts the call to this form's message queue, so fCheckSJ runs on the UI
        ' thread after the click handler has returned.
        Dim umm = New B(Sub() AIgogo.fCheckSJ())
        BeginInvoke(umm)

    End Sub

End Class
