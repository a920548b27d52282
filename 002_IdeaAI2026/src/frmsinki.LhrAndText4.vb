' Edits column 0 of GridJigen through the overlaid Text4 box, renames the LHR subject from BtnLHR,
' and keeps a few flags and saved settings. Text4 writes its text into row ActivRow on key 11 and,
' when sFin is set, on Leave; Return and Escape hand focus back to the grid. The LHR rename
' shortens the name for _Label2_9 and puts the full text in its tooltip. Depending on sinkiMODE
' and the user's answer, it stores the name in GSTRLHRname and the registry, and it can also
' rename matching Lesson entries before repainting.
Option Strict Off
Option Explicit On

Imports IdeaAI2026
Imports VB = Microsoft.VisualBasic
Partial Public Class frmsinki
    Inherits System.Windows.Forms.Form


    Private Sub Text4_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text4.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        ' Integer division by &H10000 moves the modifier bits down, so Shift gives 1, Control
        ' gives 2 and Alt gives 4, and these add when combined.
        Dim Shift As Integer = eventArgs.KeyData \ &H10000

        Select Case KeyCode

            Case System.Windows.Forms.Keys.Return
                GridJigen.Enabled = True
                GridJigen.Focus()
            ' ActivRow is not changed here, so the cell is read back with the value just written.
            ' The box is then placed over that same cell again.
            Case 11

                GridJigen.Item(0, ActivRow).Value = Text4.Text
                If ActivRow + 1 = GridJigen.RowCount Then
                    GridJigen.Enabled = True
                    GridJigen.Focus()
                End If
                Text4.Text = GridJigen.Item(0, ActivRow).Value
                ' cutOverflow is False, so the box covers the whole cell even when the cell is
                ' partly scrolled out of view.
                Text4.Location = GridJigen.GetCellDisplayRectangle(0, ActivRow, False).Location
                Text4.Size = GridJigen.GetCellDisplayRectangle(0, ActivRow, False).Size

            Case System.Windows.Forms.Keys.Escape
                ' Escape drops the edit by reloading the cell value. Nothing is written to the
                ' grid.
                Text4.Text = GridJigen.Item(0, ActivRow).Value
                GridJigen.Enabled = True
                GridJigen.Focus()

        End Select

        ' Lets pending focus and paint messages run before the handler returns.
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub BtnLHR_Click(sender As Object, e As EventArgs) Handles BtnLHR.Click
        Dim gstrtmp As String = ""
        Dim gstrtmp2 As String = ""
        Dim strold As String = GSTRLHRname
        Dim strcount As String = ""

        Try
            gstrtmp2 = InhInputBox("ＬＨＲとして定義する科目名を入力してください。", "LHR名の変更", "", -1, -1)
            gstrtmp = gstrtmp2
            ' Input that is only spaces trims to empty and goes to the "not entered" message.
            If gstrtmp <> "" Then gstrtmp = gstrtmp.Trim()
            If gstrtmp <> "" Then

                ' A name such as "学級活動会" (5 characters) is shown as "学級活動…". The tooltip always
                ' holds the full untrimmed input.
                If gstrtmp.Length > 4 Then
                    gstrtmp = gstrtmp.Substring(0, 4) ' 4文字まで取得
                    gstrtmp = gstrtmp & "…"

                    ' ツールチップを設定する
                    ToolTip1.SetToolTip(_Label2_9, gstrtmp2)
                Else
                    ' それ以外の場合は Name をそのまま表示
                    ToolTip1.SetToolTip(_Label2_9, gstrtmp2)
                End If
                _Label2_9.Text = gstrtmp
                ' The old name is added to the dialog's list only when it is non-empty and differs
                ' from the new one.
                If Trim(strold) <> "" AndAlso Trim(gstrtmp2) <> Trim(strold) Then
                    strcount = "," & Trim(strold)
                End If
                ' In modes 0 and 2 only the label changes. GSTRLHRname and the saved setting stay
                ' as they were.
                If sinkiMODE = 0 Then Exit Sub
                If sinkiMODE = 2 Then Exit Sub

                ' Yes renames the matching lessons too, No changes only the stored name, and
                ' Cancel or closing the dialog reverts.
                Select Case MessageBox.Show(mdi2020.Instance, "既にLHRとして登録されている科目があるかどうか検索し、その名称をすべて「" & gstrtmp2 & "」で置き換えますか？" & vbCrLf &
                    "対象となる名称：ＬＨＲ, LHR, 学活, 学級活動, がっかつ, どうとく" & strcount, "ＡＩ時間割 2026 Pro 体験版　", MessageBoxButtons.YesNoCancel)
                    Case DialogResult.Yes
                        ' The counters, the update flag and sItteK all run before any name is
                        ' replaced.
                        TesuCNT += 1
                        ItteCount += 1
                        gintUpdateFlg = 1
                        sItteK()

                        GSTRLHRname = gstrtmp2
                        SaveSetting("zenbeTo", "USER", "LHRNAME", GSTRLHRname)
                        ' Lessons are indexed from 1 to gintLesson. Each name that matches a fixed
                        ' alias or the previous name gets sItteL(i) before it is overwritten.
                        For i As Integer = 1 To gintLesson
                            Select Case Lesson(i).strName
                                Case "ＬＨＲ", "LHR", "学活", "学級活動", "がっかつ", "どうとく", strold
                                    sItteL(i)
                                    Lesson(i).strName = GSTRLHRname
                            End Select
                        Next i
                        sfrmPaintALL()
                    Case DialogResult.No
                        TesuCNT += 1
                        ItteCount += 1
                        gintUpdateFlg = 1
                        sItteK()

                        GSTRLHRname = gstrtmp2
                        SaveSetting("zenbeTo", "USER", "LHRNAME", GSTRLHRname)
                    Case Else


                        ' Restores the old name to the variable and the setting, and rebuilds the
                        ' label with the same 4-character truncation.
                        GSTRLHRname = strold
                        SaveSetting("zenbeTo", "USER", "LHRNAME", GSTRLHRname)
                        gstrtmp = strold

                        If GSTRLHRname.Length > 4 Then
                            gstrtmp = gstrtmp.Substring(0, 4) ' 4文字まで取得
                            gstrtmp = gstrtmp & "…"

                            ' ツールチップを設定する
                            ToolTip1.SetToolTip(_Label2_9, GSTRLHRname)
                        Else
                            ' それ以外の場合は Name をそのまま表示
                            ToolTip1.SetToolTip(_Label2_9, GSTRLHRname)
                        End If
                        _Label2_9.Text = gstrtmp
                        MessageBox.Show(mdi2020.Instance, strold & "から" & gstrtmp2 & "への変更をキャンセルしました。", "ＡＩ時間割 2026 Pro 体験版　", MessageBoxButtons.OK)

                        Exit Sub

                End Select

            Else
                MessageBox.Show(mdi2020.Instance, "ＬＨＲの名称が入力されなかったか、変更できる文字列が入力されませんでした。", "ＡＩ時間割 2026 Pro 体験版　", MessageBoxButtons.OK)
            End If
        Catch ex As Exception

        End Try
    End Sub
    Private Sub Text4_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text4.Leave
        ' Only when sFin is True is the edit committed and the box hidden.
        If sFin = True Then

            GridJigen.Item(0, ActivRow).Value = Text4.Text
            Text4.Visible = False
            GridJigen.Enabled = True
            System.Windows.Forms.Application.DoEvents()
        End If
    End Sub

    Private Sub frmsinki_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        shouldClear = False
    End Sub
    Private Sub Text2_TextChanged(sender As Object, e As EventArgs) Handles _Text2_0.TextChanged, _Text2_1.TextChanged
        ' Any change in either Text2 box sets the flag that Shown cleared.
        shouldClear = True
    End Sub

    Private Sub CheckB_KeepSenseiKinsei_CheckStateChanged(sender As Object, e As EventArgs) Handles CheckB_KeepSenseiKinsei.CheckStateChanged
        If CheckB_KeepSenseiKinsei.CheckState = CheckState.Checked Then
            ' Saved as the string "1" or "0" under the SHIKEN section.
            SaveSetting("zenbeTo", "SHIKEN", "SenseiKinsei", CStr(1))
        Else
            SaveSetting("zenbeTo", "SHIKEN", "SenseiKinsei", CStr(0))
        End If
    End Sub

    Private Function GakkoumeiContains(ByVal wkinside As String) As Boolean
        ' A case-sensitive substring test. An empty argument returns True.
        Return _Text1_Gakkoumei.Text.Contains(wkinside)
    End Function

End Class
