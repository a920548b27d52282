''' <summary>
''' Shows one grid row per stored designation slot in the shared TenatblV_Shitei array, with a name
''' column and four columns joining the class, room, lesson and teacher names its entries point to.
''' ReDraw rebuilds the grid from these global arrays, and every handler that changes a slot calls
''' it afterwards. A click on column 5 copies the row's entries into the global TenatblV_Kanren and
''' opens a frmTenav3 viewer unless Find_frmTenav3 returns a positive value; column 6 empties the
''' slot. A double click on columns 1–4 opens FrmShiteiCRLT modally and may store its edited array
''' back into the slot.
''' </summary>
Public Class FrmSpecificTenaV3

    ''' <summary>
    ''' ReDraw runs before DGVColWidAdjust, so the widths are adjusted once the cells hold their
    ''' text.
    ''' </summary>
    Private Sub FrmSpecificTenaV3_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Call ReDraw()
        Me.CenterToParent()
        Call FandS.DGVColWidAdjust(Me.DGVShitei)
    End Sub
    ''' <summary>
    ''' Grid row index equals slot index in TenatblV_Shitei; row 0 is hidden, so slot 0 is never
    ''' shown and rows 1 to GIntMaximum_tblVShitei are filled.
    ''' </summary>
    Public Sub ReDraw()
        Dim ctSstr As String, ctCstr As String, ctLstr As String, ctTstr As String
        Dim ctRowNum As Integer, rowOffset As Integer
        ' Writes back to the global, so a stored 2 becomes 4 and the grid then gets rows 0 to 4.
        If GIntMaximum_tblVShitei <= 4 Then
            GIntMaximum_tblVShitei = 4
        End If
        With Me.DGVShitei
            .RowCount = GIntMaximum_tblVShitei + 1
            If .RowCount > 0 Then .Rows(0).Visible = False
            .SelectAll()
            .DeleteSelection()
            .ClearSelection()
            For ctRowNum = 1 To GIntMaximum_tblVShitei

                ' Falls back to the default label plus the row number when the names array is too
                ' short or the entry is empty, e.g. row 3 shows "指定情報一覧設定3".
                If Str_TenatblV_Shitei_Name.Length > ctRowNum AndAlso Str_TenatblV_Shitei_Name(ctRowNum) <> "" Then
                    .Item(0, ctRowNum).Value = Str_TenatblV_Shitei_Name(ctRowNum)
                Else
                    .Item(0, ctRowNum).Value = "指定情報一覧設定" & ctRowNum.ToString
                End If

                ' Cells 1–4 are written only when the slot holds at least one entry.
                If Not TenatblV_Shitei(ctRowNum) Is Nothing Then
                    If TenatblV_Shitei(ctRowNum).Length > 0 Then
                        ctSstr = ""
                        ctCstr = ""
                        ctLstr = ""
                        ctTstr = ""
                        ' Each entry goes by crltVkind to one of four lists: 1 class, 2 room, 3
                        ' lesson, 4 teacher; other kinds are ignored.
                        For rowOffset = 0 To TenatblV_Shitei(ctRowNum).Length - 1
                            Select Case TenatblV_Shitei(ctRowNum)(rowOffset).crltVkind
                                Case 1
                                    ' Only an upper bound is checked: with gintClass 3, entries
                                    ' pointing to classes 2 and 5 show just class 2's name.
                                    If TenatblV_Shitei(ctRowNum)(rowOffset).crltNumV <= gintClass Then
                                        If ctSstr = "" Then
                                            ctSstr = ctSstr & Class_Renamed(TenatblV_Shitei(ctRowNum)(rowOffset).crltNumV).strName
                                        Else
                                            ctSstr = ctSstr & " , " & Class_Renamed(TenatblV_Shitei(ctRowNum)(rowOffset).crltNumV).strName
                                        End If
                                    End If
                                Case 2
                                    If TenatblV_Shitei(ctRowNum)(rowOffset).crltNumV <= gintRoom Then
                                        If ctCstr = "" Then
                                            ctCstr = ctCstr & Room(TenatblV_Shitei(ctRowNum)(rowOffset).crltNumV).strName
                                        Else
                                            ctCstr = ctCstr & " , " & Room(TenatblV_Shitei(ctRowNum)(rowOffset).crltNumV).strName
                                        End If
                                    End If
                                Case 3
                                    If TenatblV_Shitei(ctRowNum)(rowOffset).crltNumV <= gintLesson Then
                                        If ctLstr = "" Then
                                            ctLstr = ctLstr & Lesson(TenatblV_Shitei(ctRowNum)(rowOffset).crltNumV).strName
                                        Else
                                            ctLstr = ctLstr & " , " & Lesson(TenatblV_Shitei(ctRowNum)(rowOffset).crltNumV).strName
                                        End If
                                    End If
                                Case 4
                                    If TenatblV_Shitei(ctRowNum)(rowOffset).crltNumV <= gintTeach Then
                                        If ctTstr = "" Then
                                            ctTstr = ctTstr & Teach(TenatblV_Shitei(ctRowNum)(rowOffset).crltNumV).strName
                                        Else
                                            ctTstr = ctTstr & " , " & Teach(TenatblV_Shitei(ctRowNum)(rowOffset).crltNumV).strName
                                        End If
                                    End If
                            End Select
                        Next
                        .Item(1, ctRowNum).Value = ctSstr
                        .Item(2, ctRowNum).Value = ctCstr
                        .Item(3, ctRowNum).Value = ctLstr
                        .Item(4, ctRowNum).Value = ctTstr
                    End If
                End If
            Next
        End With
        ' Row height is set to 20 after the cells are filled.
        Call FandS.DGVRowH(Me.DGVShitei, 20)
    End Sub

    Private Sub DGVShitei_CellMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DGVShitei.CellMouseClick
        Dim ctRowNum As Integer
        Dim objtenaV3 As frmTenav3
        ctRowNum = e.RowIndex
        ' Clicks on the header row have index -1 and are ignored.
        If ctRowNum < 0 Then Exit Sub
        Select Case e.ColumnIndex
            Case Is = 5
                If Not TenatblV_Shitei(ctRowNum) Is Nothing AndAlso TenatblV_Shitei(ctRowNum).Length > 0 Then

                    ' TenatblVCnt becomes the last index, e.g. 2 for three entries;
                    ' TenatblV_Kanren is a new array, so assigning its elements leaves the stored
                    ' slot's array unchanged.
                    TenatblVCnt = TenatblV_Shitei(ctRowNum).Length - 1
                    TenatblV_Kanren = CType(TenatblV_Shitei(ctRowNum).Clone, TenaTBL())
                    ' A positive result stops here, so no second viewer is opened.
                    If Find_frmTenav3(ctRowNum, TenatblV_Kanren) > 0 Then Exit Sub

                    objtenaV3 = New frmTenav3
                    objtenaV3.TitleText = "指定情報の一覧表示"
                    objtenaV3.IndexOfShitei = ctRowNum
                    objtenaV3.Show()
                    ' The viewer size is kept per row; the first time it is 1000×400 divided by
                    ' GSngSysFntHRatio, e.g. 800×320 at 1.25, with the height raised to
                    ' frmTenav3's minimum.
                    If Size_TenatblV_Shitei(ctRowNum).IsEmpty Then
                        Size_TenatblV_Shitei(ctRowNum) = New Size(1000 / GSngSysFntHRatio, 400 / GSngSysFntHRatio)
                        If Size_TenatblV_Shitei(ctRowNum).Height < frmTenav3.MinimumSize.Height Then
                            Size_TenatblV_Shitei(ctRowNum).Height = frmTenav3.MinimumSize.Height
                        End If
                    End If
                    objtenaV3.Size = Size_TenatblV_Shitei(ctRowNum)
                Else
                    MessageBox.Show(mdi2020.Instance, "表示する情報が設定されていません。表示する情報を指定してからクリックしてください。", "指定情報なし")
                End If
            Case Is = 6
                '削除列が指定された場合、クリックした行の情報を直ちに削除
                If Not TenatblV_Shitei(ctRowNum) Is Nothing AndAlso TenatblV_Shitei(ctRowNum).Length > 0 Then
                    ' A zero-length array rather than Nothing, so later Length checks treat the
                    ' row as empty.
                    TenatblV_Shitei(ctRowNum) = New TenaTBL(-1) {}
                    Call ReDraw()
                Else
                    MessageBox.Show(mdi2020.Instance, "削除する情報がありませんでした。この行はすでに空です。", "情報なし")
                End If
        End Select
    End Sub

    Private Sub ButtonClose_Click(sender As Object, e As EventArgs) Handles ButtonClose.Click
        Me.Close()
    End Sub

    Private Sub DGVShitei_CellMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DGVShitei.CellMouseDoubleClick

        'グリッド上のダブルークリックは表示情報の設定を担う
        'クリック場所から、チェックすべき情報タイプがわかる。

        Dim ctGrp As Integer
        ctGrp = e.ColumnIndex
        Select Case ctGrp
            Case Is < 5
                ' Column 0 (the name) and the header row are excluded; only columns 1–4 on data
                ' rows open the dialog.
                If e.ColumnIndex > 0 AndAlso e.RowIndex > -1 AndAlso Not e.ColumnIndex > 4 Then

                    gintUpdateFlg = 1 '確定していない設定を破棄する時は新規データと同じ
                    Dim objFrmSPCrlt As New FrmShiteiCRLT

                    ' The slot and the clicked column as shiteiState are passed only for an
                    ' in-range, non-Nothing slot; otherwise the dialog opens without them.
                    If e.RowIndex > 0 AndAlso e.RowIndex < TenatblV_Shitei.Length AndAlso Not TenatblV_Shitei(e.RowIndex) Is Nothing Then
                        objFrmSPCrlt.SourceAR = TenatblV_Shitei(e.RowIndex)
                        objFrmSPCrlt.shiteiState = e.ColumnIndex
                    End If
                    objFrmSPCrlt.ShowDialog(Me)
                    If objFrmSPCrlt.Canceled = False Then
                        If Not objFrmSPCrlt.SourceAR Is Nothing Then
                            If objFrmSPCrlt.SourceAR.Length > 0 Then

                                ' The result is stored only when it does not have exactly one
                                ' entry and its first entry has crltNumV 0 and crltVkind 0; e.g.
                                ' three entries starting with (0,0) are kept, while a single entry
                                ' is dropped.
                                If objFrmSPCrlt.SourceAR.Length <> 1 AndAlso objFrmSPCrlt.SourceAR(0).crltNumV = 0 AndAlso objFrmSPCrlt.SourceAR(0).crltVkind = 0 Then
                                    TenatblV_Shitei(e.RowIndex) = objFrmSPCrlt.SourceAR.Clone
                                End If
                            End If
                        End If
                    End If
                    ' A form shown with ShowDialog is not disposed when it closes, so it is
                    ' released here.
                    objFrmSPCrlt.Dispose()
                End If

        End Select
        ' Runs after every double click, including cancelled ones and clicks outside columns 1–4.
        Call Me.ReDraw()
    End Sub

End Class
