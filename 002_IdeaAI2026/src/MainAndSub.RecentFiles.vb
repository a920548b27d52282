' Keeps a most-recent-first list of file paths in the per-user settings store under section
' "Recent", with the count under key "Num" and the paths under keys "1", "2" and so on, and shows
' that list in the File menu from dropdown index 12 onward. subPutRecentFiles moves a path to the
' front of the list. subCutRecentFiles removes a path after the user confirms. RegSort deletes one
' slot and then rebuilds the menu through subGetRecentFiles, which creates the menu items from the
' stored list.
Option Strict Off
Option Explicit On
Partial Module MainAndSub

    Public Sub subGetRecentFiles()
        ' Any failing step, such as a bad menu index, is skipped and the loop carries on.
        On Error Resume Next

        Dim j As Short
        Dim strRecent As String

        giRecentNumber = GetSetting("ideaAI2026T", "Recent", "Num", 0)
        If giRecentNumber = 0 Then Exit Sub

        ' The stored count is cut to 20, so any slots above 20 are ignored from then on.
        If giRecentNumber > 20 Then
            giRecentNumber = 20
            SaveSetting("ideaAI2026T", "Recent", "Num", giRecentNumber.ToString)
        End If

        For j = 1 To giRecentNumber
            strRecent = GetSetting("ideaAI2026T", "Recent", j, "")
            ' Recent items follow 12 fixed menu entries, so entry j goes at index j+11 and entry 1
            ' goes at index 12.
            mdi2020.Instance.menuFile.DropDownItems.Insert(j + 11, New ToolStripMenuItem(strRecent))
            mdi2020.Instance.menuFile.DropDownItems(j + 11).MergeIndex = j
            mdi2020.Instance.menuFile.DropDownItems(j + 11).Name = "MRecent" + j.ToString
            RemoveHandler mdi2020.Instance.menuFile.DropDownItems(j + 11).Click, AddressOf mdi2020.Instance.MRecent_Click
            AddHandler mdi2020.Instance.menuFile.DropDownItems(j + 11).Click, AddressOf mdi2020.Instance.MRecent_Click
            mdi2020.Instance.MRecent.Visible = False

        Next j

        ' Removing the handler before adding it leaves only one KeyUp handler when this routine
        ' runs again, as it does after each RegSort.
        RemoveHandler mdi2020.Instance.menuFile.DropDown.KeyUp, AddressOf mdi2020.Instance.MRecent_Keydown
        AddHandler mdi2020.Instance.menuFile.DropDown.KeyUp, AddressOf mdi2020.Instance.MRecent_Keydown

    End Sub
    Public Sub subPutRecentFiles(ByVal sAddFile As String)
        Dim j As Short
        Dim s1 As String
        Dim s2 As String

        giRecentNumber = GetSetting("ideaAI2026T", "Recent", "Num", 0)
        If sAddFile = "" Then Exit Sub
        SaveSetting("ideaAI2026T", "USER", "LastFile", sAddFile)

        ' Each slot takes the value from the slot above it. The shift stops when the pushed-out
        ' value is sAddFile or empty, which drops the old copy: [A,B,C] plus B gives [B,A,C].
        s2 = sAddFile
        For j = 1 To giRecentNumber
            s1 = GetSetting("ideaAI2026T", "Recent", j, "")
            SaveSetting("ideaAI2026T", "Recent", j, s2)
            If s1 = sAddFile Then Exit Sub
            If s1 = "" Then Exit Sub
            s2 = s1
        Next j

        ' For an empty list the loop is skipped and s2 is still sAddFile, so slot 1 is written
        ' with a count of 1, and the lines below write both again.
        If giRecentNumber = 0 Then
            SaveSetting("ideaAI2026T", "Recent", 1, s2)
            SaveSetting("ideaAI2026T", "Recent", "Num", "1")
        End If
        ' Otherwise s2 is the entry pushed off the end and goes into a new slot: [A,B] plus C
        ' gives [C,A,B] with Num 3.
        giRecentNumber = giRecentNumber + 1
        SaveSetting("ideaAI2026T", "Recent", giRecentNumber, s2)
        SaveSetting("ideaAI2026T", "Recent", "Num", giRecentNumber)

    End Sub

    Public Sub RegSort(ByVal Index As Short)

        Dim i As Integer
        Dim Num As Integer

        ' Num 3 with Index 1 copies slot 2 to 1 and slot 3 to 2, deletes slot 3 and saves Num 2.
        If Index <> 0 Then
            DeleteSetting("ideaAI2026T", "Recent", CStr(Index))

            Num = GetSetting("ideaAI2026T", "Recent", "Num", "")

            Dim sTemp1 As String
            If Index < Num Then
                For i = Index + 1 To Num
                    sTemp1 = GetSetting("ideaAI2026T", "Recent", CStr(i), "")
                    SaveSetting("ideaAI2026T", "Recent", CStr(i - 1), sTemp1)
                Next i
            End If

            ' When Index equals Num, the top slot was already deleted above.
            If (Num <> 1) And (Index <> Num) Then
                DeleteSetting("ideaAI2026T", "Recent", Num)
            End If
            SaveSetting("ideaAI2026T", "Recent", "Num", CStr(Num - 1))

            ' Num is the count before the delete, so this loop removes each old recent item at
            ' index 12.
            For i = 1 To Num
                mdi2020.Instance.menuFile.DropDownItems.RemoveAt(12)
            Next i
        Else
            ' Index 0 clears menu indexes 12 through Count-2 and keeps the last menu entry.
            Dim iTemp2 As Integer = mdi2020.Instance.menuFile.DropDownItems.Count - 2
            For i = 12 To iTemp2
                mdi2020.Instance.menuFile.DropDownItems.RemoveAt(12)
            Next i

        End If

        subGetRecentFiles()
        Application.DoEvents()

    End Sub

    Public Sub subCutRecentFiles(ByRef sAddFile As String)
        On Error Resume Next

        Dim j As Short
        Dim s1 As String
        Dim s2 As String
        Dim i As Integer

        giRecentNumber = GetSetting("ideaAI2026T", "Recent", "Num", 0)
        giRecentNumMAX = GetSetting("ideaAI2026T", "Recent", "Max", 12)

        If sAddFile = "" Then
            Exit Sub
        End If

        If MessageBox.Show(mdi2020.Instance, sAddFile + "を最近扱ったファイルリストから削除しますか", "削除の確認", MessageBoxButtons.YesNo) = DialogResult.No Then
            Exit Sub
        End If

        If sAddFile = GetSetting("ideaAI2026T", "USER", "LastFile", "") Then
            SaveSetting("ideaAI2026T", "USER", "LastFile", "")
            gstrLastFile = ""
        End If

        ' With one entry or none, the whole list is reset without checking which path it held.
        If (giRecentNumber = 1) Or (giRecentNumber <= 0) Then
            giRecentNumber = 0
            SaveSetting("ideaAI2026T", "Recent", "Num", 0)
            SaveSetting("ideaAI2026T", "Recent", 1, "")
            Exit Sub
        End If

        ' The last entry is carried down one slot at a time until the carried value is sAddFile,
        ' whose slot has then been overwritten: [A,B,C] minus B clears slot 3, puts C in slot 2
        ' and gives [A,C].
        s2 = GetSetting("ideaAI2026T", "Recent", giRecentNumber, "")
        SaveSetting("ideaAI2026T", "Recent", "Num", giRecentNumber - 1)
        SaveSetting("ideaAI2026T", "Recent", giRecentNumber, "")
        giRecentNumber = giRecentNumber - 1

        For i = giRecentNumber To 1 Step -1
            If s2 = sAddFile Then
                Exit For
            End If
            s1 = GetSetting("ideaAI2026T", "Recent", i, "")
            SaveSetting("ideaAI2026T", "Recent", i, s2)
            s2 = s1
        Next i

    End Sub

End Module
