' Edits the module-level timetable tables in place. The tables are classes, rooms, teachers,
' lessons and the JUGYO and Sentaku entries, each sized by a gint counter. The routines split
' paths, decode 96-character option strings into 12-by-8 grids, count slots, copy and delete
' classes, drop entries that share a reference, and renumber classes, rooms or teachers.
' Renumbering follows a fixed order: first record undo snapshots through the sItte routines, then
' build the TranTBL old-to-new map, rewrite every reference through it, and finally run sJSSETALL.
' DELClass calls ReNumClass so the class numbers stay dense after a delete.
Imports System.Drawing.Printing
Imports System.Data.OleDb
Imports System.Runtime.InteropServices

Partial Module MainAndSub

    ''' <summary>
    ''' Peels characters off the end of FullPath until it ends in \, / or : or only two characters
    ''' remain. If no separator was reached, the path becomes the current directory plus a backslash
    ''' and the file becomes the trimmed input. For example, "C:\data\a.txt" gives "C:\data\" and
    ''' "a.txt", while "a.txt" stops at "a." and falls back to CurDir.
    ''' </summary>
    Public Sub SeparatePathAndFile(ByVal FullPath As String, Optional ByRef strGetPath As String = "", Optional ByRef strGetFile As String = "")
        Dim int_CPath As Integer = 0
        '-------------------------------------------------------
        'フルパスからパスとファイル名に分割
        '-------------------------------------------------------
        '
        strGetPath = FullPath : strGetFile = ""
        Do While Len(strGetPath) > 2 And _
                    Right(strGetPath, 1) <> "\" And _
                    Right(strGetPath, 1) <> "/" And _
                    Right(strGetPath, 1) <> ":"
            strGetFile = Right(strGetPath, 1) & strGetFile
            strGetPath = Left(strGetPath, Len(strGetPath) - 1)
        Loop
        '
        If Right(strGetPath, 1) <> "\" And Right(strGetPath, 1) <> "/" And Right(strGetPath, 1) <> ":" Then
            strGetPath = CurDir()
            If Right(strGetPath, 1) <> "\" Then strGetPath = strGetPath & "\"
            strGetFile = Trim(FullPath)
        End If
    End Sub

    Public Sub subiddOptSet(ByRef iOPT As tbl1416, ByVal sOPT As String, ByVal FDflg As Integer)
        Dim j As Integer, i As Integer, k As Integer, ss As String
        ' Each character j of sOPT fills one cell of a 12-by-8 grid: i = Int((j-1)/8)+1 and k =
        ' ((j-1) Mod 8)+1. For example, j=10 gives row 2, column 2. Characters past the end of
        ' sOPT come back from Mid as "", which sets the cell to 0.
        For j = 1 To 96
            i = Int((j - 1) / 8) + 1
            k = ((j - 1) Mod 8) + 1
            ss = Mid(sOPT, j, 1)
            Select Case ss
                Case "0", " ", ""
                    iOPT.iNM(i, k) = 0 '不可
                Case "1", "2", "3", "4", "5", "6", "7", "8", "9"
                    iOPT.iNM(i, k) = 1 '可
                ' Any character not listed in these cases leaves the existing cell value
                ' untouched.
                Case "K"       '上限制約
                    iOPT.iNM(i, k) = 90
                ' F and S only take their special codes (50 and 52) when FDflg is nonzero;
                ' otherwise they count as an ordinary 1.
                Case "F"         '前半講義優先
                    If FDflg = 0 Then
                        iOPT.iNM(i, k) = 1
                    Else
                        iOPT.iNM(i, k) = 50
                    End If
                Case "S"        '前半講義可
                    If FDflg = 0 Then
                        iOPT.iNM(i, k) = 1
                    Else
                        iOPT.iNM(i, k) = 52
                    End If
            End Select
        Next j
    End Sub


    ''' <summary>
    ''' Uses the same 96-to-12x8 layout as subiddOptSet but writes only the S cells. This lets a
    ''' plain integer grid be overlaid with the 52 or 1 code without disturbing any other cell.
    ''' </summary>
    Public Sub subiddOptSetS(ByRef iOPT(,) As Integer, ByVal sOPT As String, ByVal FDflg As Integer)
        '前半講義優先　処理用
        Dim j As Integer, i As Integer, k As Integer, ss As String
        For j = 1 To 96
            i = Int((j - 1) / 8) + 1
            k = ((j - 1) Mod 8) + 1
            ss = Mid(sOPT, j, 1)
            If ss = "S" Then
                If FDflg = 0 Then
                    iOPT(i, k) = 1
                Else
                    iOPT(i, k) = 52
                End If
            End If
        Next j
    End Sub
    ''' <summary>
    ''' Recounts gintKOMA, the slots whose intKnum equals intJnum across JUGYO and Sentaku. Of
    ''' those, gintNOKORI counts JUGYO slots with intDnum 0 and Sentaku slots with intHnum 0 in
    ''' entries that have at least one CRLT row.
    ''' </summary>
    Public Sub sCountKOMA()
        Dim intLp As Integer, InJLp As Integer
        Try
            gintKOMA = 0 : gintNOKORI = 0
            If gintJyugyo = 0 And gintSJyugyo = 0 Then Exit Sub
            For intLp = 1 To gintJyugyo
                For InJLp = 1 To JUGYO(intLp).numMAX
                    If JUGYO(intLp).intNKJH(InJLp).intKnum = JUGYO(intLp).intNKJH(InJLp).intJnum Then
                        gintKOMA = gintKOMA + 1
                        If JUGYO(intLp).intDnum(InJLp) = 0 Then gintNOKORI = gintNOKORI + 1
                    End If
                Next InJLp
            Next intLp
            For intLp = 1 To gintSJyugyo
                For InJLp = 1 To Sentaku(intLp).numMAX
                    If Sentaku(intLp).intNKJH(InJLp).intKnum = Sentaku(intLp).intNKJH(InJLp).intJnum Then
                        gintKOMA = gintKOMA + 1
                        If Sentaku(intLp).intHnum(InJLp) = 0 Then
                            If Sentaku(intLp).intCRLTMAX > 0 Then gintNOKORI = gintNOKORI + 1
                        End If
                    End If
                Next InJLp
            Next intLp
            Return
        Catch e As Exception
            Return
        End Try
    End Sub


    ''' <summary>
    ''' A pending cut state (cutCFLG=1) is resolved by renumbering first, so the clones taken here
    ''' carry the compacted class numbers.
    ''' </summary>
    Public Function CopyClass(ByVal RemoveSJ As Boolean) As Boolean
        If cutCFLG = 1 Then ReNumClass(False)
        mdi2020.Instance.popCPASTE.Enabled = True
        popClass = Class_Renamed(popCINDEX).Clones()
        popInClass = InClass2020(popCINDEX).Clones()
        mdi2020.Instance.popCCUT.Enabled = True
        mdi2020.Instance.popCINS.Text = "挿入"
        ' cutCFLG=2 marks a copied class held for pasting; DELClass resets it to 0.
        cutCFLG = 2

        If RemoveSJ Then
        End If
    End Function
    ''' <summary>
    ''' Deletes the class at popCINDEX by shifting every later class down one slot. For example,
    ''' with 5 classes and popCINDEX=2, classes 3 to 5 move to 2 to 4 and the count becomes 4.
    ''' </summary>
    Public Sub DELClass()
        Dim i As Integer
        If cutCFLG = 1 Then ReNumClass(False)
        TesuCNT = TesuCNT + 1
        ItteCount = ItteCount + 1
        gintUpdateFlg = 1

        ' The picture box of the last slot is hidden in both branches because the count shrinks by
        ' one either way.
        If popCINDEX < gintClass Then
            frmClassA.Instance.Picture1(gintClass).Visible = False

            For i = popCINDEX + 1 To gintClass
                ' Each slot is recorded for undo before it is overwritten by its successor's
                ' clone.
                sItteC(i - 1)
                Class_Renamed(i - 1) = Class_Renamed(i).Clones()
                InClass2020(i - 1) = InClass2020(i).Clones()
            Next i
            ' The old last slot is recorded for undo as well before the count drops.
            sItteC(gintClass) : gintClass = gintClass - 1
        Else
            frmClassA.Instance.Picture1(gintClass).Visible = False
            Call sItteC(gintClass) : gintClass = gintClass - 1
        End If

        mdi2020.Instance.popCCUT.Enabled = True
        mdi2020.Instance.popCINS.Text = "新規挿入"
        cutCFLG = 0

        ' When gcurPoint now points past the last class, the form's Command3_Click handler is run
        ' with _Command3_1.
        If gcurPoint > gintClass Then frmClassA.Instance.Command3_Click(frmClassA.Instance._Command3_1, New System.EventArgs)
        ' Renumbering rewrites every class reference so it matches the shifted positions.
        ReNumClass(False)
        Call sfrmPaintALL()
        Call updateCJAJS()
    End Sub
    Public Sub SentakuEditAt(ByVal CRLT As tblCRLT)
        Dim i As Integer
        Dim SentakuList = New List(Of TblAllJYUGYO)(Sentaku)
        ' VB evaluates the For bound once, so decrementing gintSJyugyo inside the loop does not
        ' shorten it, and every original Sentaku(i) is visited. The index is looked up afresh each
        ' pass because earlier removals shift positions in the list.
        For i = 1 To gintSJyugyo
            Dim idx As Integer = SentakuList.IndexOf(Sentaku(i))
            ' The rows are taken out of a copy, so Sentaku(i) stays as it was for the undo record.
            ' A result of -2 leaves the entry as is, -1 clears it, 0 records undo and removes it,
            ' and a positive result records undo and keeps the copy.
            Dim jS As TblAllJYUGYO = Sentaku(i)
            Dim jr = jS.RemoveCRLT(CRLT)
            If jr = -2 Then Continue For
            If (jr = -1) Then
                Sentaku(i).Initialize()
            ElseIf (jr = 0) Then
                Call sItteS(i)
                SentakuList.Remove(Sentaku(i))
                gintSJyugyo = gintSJyugyo - 1
            ElseIf (jr > 0) Then
                Call sItteS(i)
                SentakuList(idx) = jS
            End If
        Next i
        ' The rebuilt array also keeps whatever the list held at position 0, because the copy was
        ' made from the whole array.
        Sentaku = SentakuList.ToArray()
        Call AI2020.AllSJ_PrepareAI()
    End Sub
    ''' <summary>
    ''' Removes every JUGYO entry whose CRLT(0) shares any nonzero class, lesson, room or teacher
    ''' number with CRLT. Zero fields never match, so CRLT.intT=3 alone removes each entry with
    ''' teacher 3, whatever its other fields hold.
    ''' </summary>
    Public Sub JyugyoEditAt(ByVal CRLT As tblCRLT)
        Dim i As Integer, idx As Integer
        Dim jyugyoList = New ArrayList(JUGYO)
        ' One snapshot of all entries is taken up front, since individual removals are not
        ' recorded.
        If gintJyugyo > 0 Then Call sItteJ(0)
        For i = 1 To gintJyugyo
            ' Entries are read from the unchanged JUGYO array, while IndexOf finds each one's
            ' current position in the shrinking ArrayList.
            idx = jyugyoList.IndexOf(JUGYO(i))
            Dim flag As Boolean = (JUGYO(i).CRLT(0).intC <> 0 AndAlso JUGYO(i).CRLT(0).intC = CRLT.intC) OrElse _
                                    (JUGYO(i).CRLT(0).intL <> 0 AndAlso JUGYO(i).CRLT(0).intL = CRLT.intL) OrElse _
                                    (JUGYO(i).CRLT(0).intR <> 0 AndAlso JUGYO(i).CRLT(0).intR = CRLT.intR) OrElse _
                                    (JUGYO(i).CRLT(0).intT <> 0 AndAlso JUGYO(i).CRLT(0).intT = CRLT.intT)
            If flag Then
                jyugyoList.RemoveAt(idx)
                gintJyugyo = gintJyugyo - 1
            End If
        Next i
        JUGYO = DirectCast(jyugyoList.ToArray(GetType(TblAllJYUGYO)), TblAllJYUGYO())
    End Sub

    ''' <summary>
    ''' Renumbers classes to their array positions and remaps every class reference to match.
    ''' gintDAME is forced to 1 for the duration and restored from bak at the end.
    ''' </summary>
    Public Sub ReNumClass(Optional forbidsetall As Boolean = False)
        Dim i As Integer, j As Integer, bak As Integer = gintDAME
        Dim ChildForm As Object
        gintDAME = 1
        ' Undo snapshots are taken only when BackFLG is 0.
        If (BackFLG = 0) Then
            Call sItteC(0)
            If gintJyugyo > 0 Then Call sItteJ(0)
            If gintSJyugyo > 0 Then Call sItteS(0)
            If gintTeach > 0 Then Call sItteT(0)
        End If

        ' TranTBL(old number) = new position. Because ReDim zero-fills, any old number held by no
        ' class maps to 0. For example, classes numbered 3, 1 and 7 in slots 1 to 3 give
        ' TranTBL(3)=1, TranTBL(1)=2 and TranTBL(7)=3.
        ReDim TranTBL(gintClass + 1)

        For i = 1 To gintClass
            If Class_Renamed(i).intNum > gintClass + 1 Then ReDim Preserve TranTBL(Class_Renamed(i).intNum + 1)
            TranTBL(Class_Renamed(i).intNum) = i
            Class_Renamed(i).intNum = i
        Next i
        '相互依存の交換
        '重複依存は考慮外
        ' リンクテーブル（座標型配列）の交換
        If gintJyugyo > 0 Then
            For i = 1 To gintJyugyo
                JUGYO(i).CRLT(0).intC = TranTBL(JUGYO(i).CRLT(0).intC)
            Next
        End If
        If gintSJyugyo > 0 Then
            For i = 1 To gintSJyugyo
                ' Selective entries hold several CRLT rows, 1 to intCRLTMAX, and each one is
                ' remapped; regular entries use only row 0.
                For j = 1 To Sentaku(i).intCRLTMAX
                    Sentaku(i).CRLT(j).intC = TranTBL(Sentaku(i).CRLT(j).intC)
                Next j
            Next i
        End If
        If gintTeach > 0 Then
            For i = 1 To gintTeach
                ' A teacher's class reference beyond TranTBL's bound is recorded for undo and set
                ' to 0, which TranTBL maps to 0.
                If Teach(i).intRoom > UBound(TranTBL) Then
                    Call sItteT(i)
                    Teach(i).intRoom = 0
                End If
                Teach(i).intRoom = TranTBL(Teach(i).intRoom)
            Next
        End If

        ' Open frmClassS windows show an old class number in lblClass. That number is converted
        ' through the same table and the window is repainted.
        For Each ChildForm In mdi2020.Instance.MdiChildren
            If "frmClassS" = ChildForm.Name Then
                ChildForm.lblClass.Text = TranTBL(Val(ChildForm.lblClass.Text))
                Call ChildForm.frmClassS_Paint(ChildForm)
            End If
        Next

        ' TranTBL is released here, so it is only valid during a single renumbering call.
        Erase TranTBL
        gintDAME = bak
        If forbidsetall = False Then
            ' sJSSETALL runs twice in a row unless the caller passes forbidsetall to skip it.
            Call sJSSETALL(True)
            Call sJSSETALL(True)
        End If
    End Sub


    ''' <summary>
    ''' Works like ReNumClass but for rooms. The intR fields of JUGYO and Sentaku, plus class and
    ''' lesson room numbers, are remapped, so those tables are also snapshotted before changes.
    ''' </summary>
    Public Sub ReNumRoom(Optional forbidsetall As Boolean = False)
        Dim i As Integer, j As Integer, bak As Integer = gintDAME
        Dim ChildForm As Object

        gintDAME = 1
        If (BackFLG = 0) Then
            Call sItteR(0)
            If gintClass > 0 Then Call sItteC(0)
            If gintLesson > 0 Then Call sItteL(0)
            If gintJyugyo > 0 Then Call sItteJ(0)
            If gintSJyugyo > 0 Then Call sItteS(0)
        End If

        ReDim TranTBL(gintRoom + 1)

        For i = 1 To gintRoom
            If Room(i).intNum > gintRoom + 1 Then ReDim Preserve TranTBL(Room(i).intNum + 1)
            TranTBL(Room(i).intNum) = i
            Room(i).intNum = i
        Next i

        '相互依存の交換
        '重複依存は考慮外
        ' リンクテーブル（座標型配列）の交換
        '
        If gintJyugyo > 0 Then
            For i = 1 To gintJyugyo
                JUGYO(i).CRLT(0).intR = TranTBL(JUGYO(i).CRLT(0).intR)
            Next i
        End If
        If gintSJyugyo > 0 Then
            For i = 1 To gintSJyugyo
                For j = 1 To Sentaku(i).intCRLTMAX
                    Sentaku(i).CRLT(j).intR = TranTBL(Sentaku(i).CRLT(j).intR)
                Next j
            Next i
        End If
        If gintClass > 0 Then
            For i = 1 To gintClass
                ' Room references beyond TranTBL's bound are set to 0 instead of being mapped.
                If Class_Renamed(i).intRoom > UBound(TranTBL) Then
                    Class_Renamed(i).intRoom = 0
                Else
                    Class_Renamed(i).intRoom = TranTBL(Class_Renamed(i).intRoom)
                End If
            Next i
        End If
        If gintLesson > 0 Then
            For i = 1 To gintLesson
                ' Lesson rooms beyond TranTBL's bound are reset to 0, just like class rooms.
                If Lesson(i).intRoom > UBound(TranTBL) Then
                    Lesson(i).intRoom = 0
                Else
                    Lesson(i).intRoom = TranTBL(Lesson(i).intRoom)
                End If
            Next
        End If

        For Each ChildForm In mdi2020.Instance.MdiChildren
            If "frmRoomS" = ChildForm.Name Then
                ChildForm.lblRoom.Text = TranTBL(Val(ChildForm.lblRoom.Text))
                ' Room windows are refreshed through their DoubleClick handler after their label
                ' is renumbered.
                Call ChildForm.frmRoomS_DoubleClick(ChildForm, New System.EventArgs)
            End If
        Next

        Erase TranTBL
        gintDAME = bak
        If forbidsetall = False Then
            Call sJSSETALL(True)
            Call sJSSETALL(True)
        End If
    End Sub
    ''' <summary>
    ''' Renumbers teachers and remaps intT in JUGYO and Sentaku. Unlike the class and room versions,
    ''' it has no forbidsetall option and always finishes with both sJSSETALL calls.
    ''' </summary>
    Public Sub ReNumTeach()
        Dim i As Integer, j As Integer, bak As Integer = gintDAME
        Dim ChildForm As Object

        gintDAME = 1
        If (BackFLG = 0) Then
            Call sItteT(0)
            If gintJyugyo > 0 Then Call sItteJ(0)
            If gintSJyugyo > 0 Then Call sItteS(0)
        End If

        ReDim TranTBL(gintTeach + 1)

        For i = 1 To gintTeach
            If Teach(i).intNum > gintTeach + 1 Then ReDim Preserve TranTBL(Teach(i).intNum + 1)
            TranTBL(Teach(i).intNum) = i
            Teach(i).intNum = i
        Next i

        '相互依存の交換
        '重複依存は考慮外
        '
        ' リンクテーブル（座標型配列）の交換
        '
        If gintJyugyo > 0 Then
            For i = 1 To gintJyugyo
                JUGYO(i).CRLT(0).intT = TranTBL(JUGYO(i).CRLT(0).intT)
            Next i
        End If
        If gintSJyugyo > 0 Then
            For i = 1 To gintSJyugyo
                For j = 1 To Sentaku(i).intCRLTMAX
                    Sentaku(i).CRLT(j).intT = TranTBL(Sentaku(i).CRLT(j).intT)
                Next j
            Next i
        End If

        For Each ChildForm In mdi2020.Instance.MdiChildren
            If "frmTeachS" = ChildForm.Name Then
                ChildForm.LblTeach.Text = TranTBL(Val(ChildForm.LblTeach.Text))
                Call ChildForm.frmTeachS_DoubleClick(ChildForm, New System.EventArgs)
            End If
        Next

        Erase TranTBL

        gintDAME = bak
        Call sJSSETALL(True)
        Call sJSSETALL(True)

    End Sub


    ''' <summary>
    ''' Each flag is turned into 0 or 1 for the matching CRLT field. CInt(Not True) is 0, while
    ''' CInt(Not False) is -1, which Abs turns into 1, so passing True yields 0.
    ''' </summary>
    Public Sub ERASE_BY_CRLT(ByVal CReplace As Boolean, ByVal RReplace As Boolean, ByVal LReplace As Boolean, ByVal TReplace As Boolean)
        Dim i As Integer, k As Integer
        Dim CRLT As New tblCRLT
        CRLT.intC = Math.Abs(CInt(Not CReplace))
        CRLT.intR = Math.Abs(CInt(Not RReplace))
        CRLT.intL = Math.Abs(CInt(Not LReplace))
        CRLT.intT = Math.Abs(CInt(Not TReplace))
        ' The same CRLT is applied through SetCRLT to every element of Sentaku, JUGYO and NOKORI,
        ' including index 0.
        Sentaku = Array.ConvertAll(Of TblAllJYUGYO, TblAllJYUGYO)(Sentaku,
                                                                  Function(jy) jy.SetCRLT(CRLT))
        JUGYO = Array.ConvertAll(Of TblAllJYUGYO, TblAllJYUGYO)(JUGYO,
                                                                Function(jy) jy.SetCRLT(CRLT))
        NOKORI = Array.ConvertAll(Of AIgogo.tblNOKORI, AIgogo.tblNOKORI)(NOKORI,
                                                                 Function(jy) jy.SetCRLT(CRLT))
        ' After that, intDnum and intHnum are cleared for slots 1 to numMAX in every JUGYO entry.
        If (gintJyugyo > 0) Then
            For i = 1 To gintJyugyo
                If JUGYO(i).numMAX = 0 Then Continue For
                For k = 1 To JUGYO(i).numMAX
                    JUGYO(i).intDnum(k) = 0
                    JUGYO(i).intHnum(k) = 0
                Next k
            Next
        End If
        If (gintSJyugyo > 0) Then
            For i = 1 To gintSJyugyo
                ' Selective entries without any CRLT rows keep their intDnum and intHnum values.
                If Sentaku(i).intCRLTMAX <= 0 Then Continue For
                For k = 1 To Sentaku(i).numMAX
                    Sentaku(i).intDnum(k) = 0
                    Sentaku(i).intHnum(k) = 0
                Next k
            Next
        End If
    End Sub
End Module
