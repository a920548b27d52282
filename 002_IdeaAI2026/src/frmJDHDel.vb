' Lets the user mark day-and-hour cells on a grid, then removes every lesson entry that falls on a
' marked cell. Marks live in gintJDEL.iNM(day, hour). Picture1 toggles a single cell, PicY a whole
' day column and PicJ a whole hour row, and each click ends by redrawing through Picture1_Paint.
' Picture1_Paint also computes the cell geometry fields that Picture1_MouseUp uses to map a click
' back to a cell, so it has to run first, as Load makes it do. Command4 walks the global JUGYO and
' Sentaku tables, deletes matching entries, repairs their linked-slot codes and numbering, then
' closes; each close path re-enables mdi2020.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class frmJDHDel
    Inherits System.Windows.Forms.Form

    'インスタンス作成
    Private Shared _instance As frmJDHDel

    ''' <summary>
    ''' Per-instance mark grid indexed (day, hour); a cell counts as marked when its value is
    ''' greater than 0. Because it is created with the form, a new instance built by Instance starts
    ''' with a fresh grid, so marks do not outlive a disposed form.
    ''' </summary>
    Private gintJDEL As Define.tbl1416 = New Define.tbl1416(True)

    ''' <summary>
    ''' Returns the single shared form, building a new one when none exists or the previous one was
    ''' disposed, so callers never receive a disposed form.
    ''' </summary>
    Public Shared ReadOnly Property Instance() As frmJDHDel
        Get
            ' _instanceが未作成か破棄されていれば新たに作成
            If _instance Is Nothing OrElse _instance.IsDisposed Then
                _instance = New frmJDHDel
            End If
            Return _instance
        End Get
    End Property

    Private L2 As Integer
    Private l0 As Integer
    Private L1 As Integer
    Private L3 As Integer

    Private JNO As Integer

    ''' <summary>
    ''' Running index used by Command4 while renumbering: it holds the position of the latest entry
    ''' whose code starts a group, and that position is copied into each entry's intJnum.
    ''' </summary>
    Private Jnum As Integer

    ''' <summary>
    ''' Cell geometry for Picture1, recomputed by every Picture1_Paint: Xsize/Ysize is the drawn
    ''' box, XOsize/YOsize the pitch of one cell, and XGsize/YGsize the margin that centres the box
    ''' inside its cell.
    ''' </summary>
    Dim Xsize As Single
    Dim Ysize As Single
    Dim XOsize As Single
    Dim YOsize As Single
    Dim XGsize As Single
    Dim YGsize As Single


    ''' <summary>
    ''' Leaves JUGYO and Sentaku unchanged; it only re-enables the main form and closes.
    ''' </summary>
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        mdi2020.Instance.Enabled = True

        Me.Close()
    End Sub

    ''' <summary>
    ''' Applies the marks: each JUGYO and Sentaku entry whose (intDnum, intHnum) cell is marked is
    ''' removed, the intHOPT codes of its neighbours are adjusted so the remaining run stays
    ''' consistent, later entries move down one place, and intKnum/intJnum are rebuilt.
    ''' </summary>
    Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Click



        ' The counters, the update flag and the sItteJ(0)/sItteS(0) calls come before any JUGYO or
        ' Sentaku entry is altered.
        ItteModosi.TesuCNT = ItteModosi.TesuCNT + 1
        ItteModosi.ItteCount = ItteModosi.ItteCount + 1
        gintUpdateFlg = 1
        sItteJ(0)
        sItteS(0)

        Dim K As Integer
        Dim I As Integer
        Dim J As Integer
        Dim M As Integer
        Dim N As Integer
        Dim ADD1 As Integer
        Dim ADD2 As Integer
        ' Holds the following entry's code while deciding whether that entry takes over the
        ' deleted one's role.
        Dim STW As Short

        If gintJyugyo > 0 Then

            For N = 1 To gintJyugyo


                If JUGYO(N).numMAX > 0 Then
                    M = JUGYO(N).numMAX
                    ' Walks from the last entry down to the first, so removing entry K and
                    ' shifting the later entries left never moves an unvisited entry past the loop
                    ' index.
                    For K = M To 1 Step -1

                        ' The entry's day and hour index the mark grid; a value greater than 0
                        ' means this entry is deleted.
                        If gintJDEL.iNM(JUGYO(N).intDnum(K), JUGYO(N).intHnum(K)) > 0 Then


                            JUGYO(N).intDnum(K) = 0
                            JUGYO(N).intHnum(K) = 0
                            '授業情報の移動
                            Select Case JUGYO(N).intNKJH(K).intHOPT
                                Case 23
                                    If K > 1 Then
                                        '２つ巻き戻しのデータと比較して
                                        Select Case JUGYO(N).intNKJH(K - 1).intHOPT
                                            Case 22
                                                JUGYO(N).intNKJH(K - 1).intHOPT = 23
                                                JUGYO(N).intNKJH(K).intHOPT = 0
                                                JUGYO(N).intNKJH(K).intJnum = 0
                                                JUGYO(N).intNKJH(K).intKnum = 0
                                            Case 21
                                                JUGYO(N).intNKJH(K - 1).intHOPT = 20
                                                JUGYO(N).intNKJH(K).intHOPT = 0
                                                JUGYO(N).intNKJH(K).intJnum = 0
                                                JUGYO(N).intNKJH(K).intKnum = 0
                                            Case Else
                                                JUGYO(N).intNKJH(K).intHOPT = 0
                                                JUGYO(N).intNKJH(K).intJnum = 0
                                                JUGYO(N).intNKJH(K).intKnum = 0
                                        End Select
                                    Else '１つ目の時
                                        JUGYO(N).intNKJH(K).intHOPT = 0
                                        JUGYO(N).intNKJH(K).intJnum = 0
                                        JUGYO(N).intNKJH(K).intKnum = 0
                                    End If
                                ' Deleting a 21 or 22 hands its role forward: a following 22 or 23
                                ' becomes 20 and inherits this entry's intKnum. For example,
                                ' 21,22,23 with the 21 deleted ends as 20,23.
                                Case 21, 22
                                    '１コマ後のデータが授業キー残りの２コマであれば時限を付け替え
                                    STW = JUGYO(N).intNKJH(K + 1).intHOPT
                                    Select Case STW
                                        Case 22, 23
                                            JUGYO(N).intNKJH(K + 1).intHOPT = 20
                                            JUGYO(N).intNKJH(K + 1).intKnum = JUGYO(N).intNKJH(K).intKnum
                                            JUGYO(N).intNKJH(K).intHOPT = 0
                                            JUGYO(N).intNKJH(K).intJnum = 0
                                            JUGYO(N).intNKJH(K).intKnum = 0

                                        Case Else
                                            JUGYO(N).intNKJH(K).intHOPT = 0
                                            JUGYO(N).intNKJH(K).intJnum = 0
                                            JUGYO(N).intNKJH(K).intKnum = 0
                                    End Select
                                ' Same rules as the 21/22/23 family for 11/12/13: a 12 before a
                                ' deleted 13 becomes 13, and an 11 becomes 10.
                                Case 13
                                    If K > 1 Then
                                        '２つ巻き戻しのデータと比較して
                                        Select Case JUGYO(N).intNKJH(K - 1).intHOPT
                                            Case 12
                                                JUGYO(N).intNKJH(K - 1).intHOPT = 13
                                                JUGYO(N).intNKJH(K).intHOPT = 0
                                                JUGYO(N).intNKJH(K).intJnum = 0
                                                JUGYO(N).intNKJH(K).intKnum = 0

                                            Case 11
                                                JUGYO(N).intNKJH(K - 1).intHOPT = 10
                                                JUGYO(N).intNKJH(K).intHOPT = 0
                                                JUGYO(N).intNKJH(K).intJnum = 0
                                                JUGYO(N).intNKJH(K).intKnum = 0

                                            Case Else
                                                JUGYO(N).intNKJH(K).intHOPT = 0
                                                JUGYO(N).intNKJH(K).intJnum = 0
                                                JUGYO(N).intNKJH(K).intKnum = 0
                                        End Select
                                    Else '１つ目の時
                                        JUGYO(N).intNKJH(K).intHOPT = 0
                                        JUGYO(N).intNKJH(K).intJnum = 0
                                        JUGYO(N).intNKJH(K).intKnum = 0
                                    End If
                                ' Deleting an 11 or 12 turns a following 12 or 13 into 10, and
                                ' that entry takes this entry's intKnum.
                                Case 11, 12
                                    '１コマ後のデータが授業キー残りの２コマであれば時限を付け替え
                                    STW = JUGYO(N).intNKJH(K + 1).intHOPT
                                    Select Case STW
                                        Case 12, 13
                                            JUGYO(N).intNKJH(K + 1).intHOPT = 10
                                            JUGYO(N).intNKJH(K + 1).intKnum = JUGYO(N).intNKJH(K).intKnum
                                            JUGYO(N).intNKJH(K).intHOPT = 0
                                            JUGYO(N).intNKJH(K).intJnum = 0
                                            JUGYO(N).intNKJH(K).intKnum = 0
                                        Case Else

                                            JUGYO(N).intNKJH(K).intHOPT = 0
                                            JUGYO(N).intNKJH(K).intJnum = 0
                                            JUGYO(N).intNKJH(K).intKnum = 0
                                    End Select
                                ' Any other code, including 0, 10 and 20, just clears this entry's
                                ' slot data with no neighbour changes.
                                Case Else
                                    JUGYO(N).intNKJH(K).intHOPT = 0
                                    JUGYO(N).intNKJH(K).intJnum = 0
                                    JUGYO(N).intNKJH(K).intKnum = 0
                            End Select

                            ' 削除項目以降の項目のシフト
                            For J = K To JUGYO(N).numMAX - 1
                                JUGYO(N).intDnum(J) = JUGYO(N).intDnum(J + 1)
                                JUGYO(N).intHnum(J) = JUGYO(N).intHnum(J + 1)
                                JUGYO(N).intNKJH(J).intHOPT = JUGYO(N).intNKJH(J + 1).intHOPT
                                JUGYO(N).intNKJH(J).intJnum = JUGYO(N).intNKJH(J + 1).intJnum
                                JUGYO(N).intNKJH(J).intKnum = JUGYO(N).intNKJH(J + 1).intKnum

                            Next J

                            JUGYO(N).numMAX = JUGYO(N).numMAX - 1

                            JUGYO(N).CRLT(0).jFlg = Mid$(JUGYO(N).CRLT(0).jFlg, 1, K - 1) & Mid$(JUGYO(N).CRLT(0).jFlg, K + 1)
                            JUGYO(N).CRLT(0).jFlg = JUGYO(N).CRLT(0).jFlg & "　"

                        End If

                    Next K
                End If
                ' Rebuilds numbering over the surviving entries: intKnum becomes the position, and
                ' intJnum the position of the latest entry coded 10, 11, 20 or 21 at or before it.
                ' For example, codes 21,23,20 give intJnum 1,1,3; entries before any such code get
                ' 0.
                Jnum = 0

                ADD1 = JUGYO(N).numMAX
                For K = 1 To ADD1
                    JUGYO(N).intNKJH(K).intKnum = K

                    If JUGYO(N).intNKJH(K).intHOPT = 10 Or JUGYO(N).intNKJH(K).intHOPT = 11 Or
                        JUGYO(N).intNKJH(K).intHOPT = 20 Or JUGYO(N).intNKJH(K).intHOPT = 21 Then
                        Jnum = K
                    End If

                    JUGYO(N).intNKJH(K).intJnum = Jnum

                Next K

            Next N
        End If

        ' Sentaku entries go through the same deletion, with 41/42/43 and 31/32/33 in place of
        ' 21/22/23 and 11/12/13. Unlike JUGYO, the following entry does not take over intKnum in
        ' the 41/42 and 31/32 cases, and the flag characters are shifted in every
        ' CRLT(1..intCRLTMAX).jFlg.
        If gintSJyugyo > 0 Then
            For M = 1 To gintSJyugyo
                If Sentaku(M).numMAX > 0 Then
                    ADD2 = Sentaku(M).numMAX
                    ' Same reverse walk as for JUGYO, so shifted entries are always ones already
                    ' visited.
                    For K = ADD2 To 1 Step -1
                        If gintJDEL.iNM(Sentaku(M).intDnum(K), Sentaku(M).intHnum(K)) > 0 Then


                            Sentaku(M).intDnum(K) = 0
                            Sentaku(M).intHnum(K) = 0
                            '授業情報の移動
                            Select Case Sentaku(M).intNKJH(K).intHOPT
                                Case 43
                                    If K > 1 Then
                                        '２つ巻き戻しのデータと比較して
                                        Select Case Sentaku(M).intNKJH(K - 1).intHOPT
                                            Case 42
                                                Sentaku(M).intNKJH(K - 1).intHOPT = 43
                                                Sentaku(M).intNKJH(K).intHOPT = 0
                                                Sentaku(M).intNKJH(K).intJnum = 0
                                                Sentaku(M).intNKJH(K).intKnum = 0
                                            Case 41
                                                Sentaku(M).intNKJH(K - 1).intHOPT = 40
                                                Sentaku(M).intNKJH(K).intHOPT = 0
                                                Sentaku(M).intNKJH(K).intJnum = 0
                                                Sentaku(M).intNKJH(K).intKnum = 0
                                            Case Else
                                                Sentaku(M).intNKJH(K).intHOPT = 0
                                                Sentaku(M).intNKJH(K).intJnum = 0
                                                Sentaku(M).intNKJH(K).intKnum = 0
                                        End Select
                                    Else '１つ目の時
                                        Sentaku(M).intNKJH(K).intHOPT = 0
                                        Sentaku(M).intNKJH(K).intJnum = 0
                                        Sentaku(M).intNKJH(K).intKnum = 0
                                    End If
                                Case 41, 42
                                    '１コマ後のデータが授業キー残りの２コマであれば時限を付け替え
                                    STW = Sentaku(M).intNKJH(K + 1).intHOPT
                                    Select Case STW
                                        Case 42, 43
                                            Sentaku(M).intNKJH(K + 1).intHOPT = 40
                                            Sentaku(M).intNKJH(K).intHOPT = 0
                                            Sentaku(M).intNKJH(K).intJnum = 0
                                            Sentaku(M).intNKJH(K).intKnum = 0

                                        Case Else
                                            Sentaku(M).intNKJH(K).intHOPT = 0
                                            Sentaku(M).intNKJH(K).intJnum = 0
                                            Sentaku(M).intNKJH(K).intKnum = 0
                                    End Select
                                Case 33
                                    If K > 1 Then
                                        '２つ巻き戻しのデータと比較して
                                        Select Case Sentaku(M).intNKJH(K - 1).intHOPT
                                            Case 32
                                                Sentaku(M).intNKJH(K - 1).intHOPT = 33
                                                Sentaku(M).intNKJH(K).intHOPT = 0
                                                Sentaku(M).intNKJH(K).intJnum = 0
                                                Sentaku(M).intNKJH(K).intKnum = 0
                                            Case 31
                                                Sentaku(M).intNKJH(K - 1).intHOPT = 30
                                                Sentaku(M).intNKJH(K).intHOPT = 0
                                                Sentaku(M).intNKJH(K).intJnum = 0
                                                Sentaku(M).intNKJH(K).intKnum = 0
                                            Case Else
                                                Sentaku(M).intNKJH(K).intHOPT = 0
                                                Sentaku(M).intNKJH(K).intJnum = 0
                                                Sentaku(M).intNKJH(K).intKnum = 0
                                        End Select
                                    Else '１つ目の時
                                        Sentaku(M).intNKJH(K).intHOPT = 0
                                        Sentaku(M).intNKJH(K).intJnum = 0
                                        Sentaku(M).intNKJH(K).intKnum = 0
                                    End If
                                Case 31, 32
                                    '１コマ後のデータが授業キー残りの２コマであれば時限を付け替え
                                    STW = Sentaku(M).intNKJH(K + 1).intHOPT
                                    Select Case STW
                                        Case 32, 33
                                            Sentaku(M).intNKJH(K + 1).intHOPT = 30
                                            Sentaku(M).intNKJH(K).intHOPT = 0
                                            Sentaku(M).intNKJH(K).intJnum = 0
                                            Sentaku(M).intNKJH(K).intKnum = 0
                                        Case Else
                                            Sentaku(M).intNKJH(K).intHOPT = 0
                                            Sentaku(M).intNKJH(K).intJnum = 0
                                            Sentaku(M).intNKJH(K).intKnum = 0
                                    End Select
                                Case Else
                                    Sentaku(M).intNKJH(K).intHOPT = 0
                                    Sentaku(M).intNKJH(K).intJnum = 0
                                    Sentaku(M).intNKJH(K).intKnum = 0
                            End Select

                            ' 削除項目以降の項目のシフト
                            For J = K To Sentaku(M).numMAX - 1
                                Sentaku(M).intDnum(J) = Sentaku(M).intDnum(J + 1)
                                Sentaku(M).intHnum(J) = Sentaku(M).intHnum(J + 1)
                                Sentaku(M).intNKJH(J).intHOPT = Sentaku(M).intNKJH(J + 1).intHOPT
                                Sentaku(M).intNKJH(J).intJnum = Sentaku(M).intNKJH(J + 1).intJnum
                                Sentaku(M).intNKJH(J).intKnum = Sentaku(M).intNKJH(J + 1).intKnum

                                ' Shifts character J+1 into position J of each CRLT row's jFlg, so
                                ' its flags stay aligned with the entry that moved.
                                For I = 1 To Sentaku(M).intCRLTMAX
                                    Mid$(Sentaku(M).CRLT(I).jFlg, J, 1) = Mid$(Sentaku(M).CRLT(I).jFlg, J + 1, 1)
                                Next I
                            Next J
                            ' After the loop J equals the old numMAX, or K when no iteration ran,
                            ' so these lines clear the vacated last slot. For example, with numMAX
                            ' 4 and K 2, J runs 2 and 3 and ends at 4.
                            Sentaku(M).intDnum(J) = 0
                            Sentaku(M).intHnum(J) = 0
                            Sentaku(M).intNKJH(J).intJnum = 0
                            Sentaku(M).intNKJH(J).intKnum = 0
                            Sentaku(M).intNKJH(J).intHOPT = 0


                            Sentaku(M).numMAX = Sentaku(M).numMAX - 1

                            ' Blanks the vacated flag position with a full-width space in each
                            ' CRLT row, keeping every string's length.
                            For I = 1 To Sentaku(M).intCRLTMAX
                                Mid$(Sentaku(M).CRLT(I).jFlg, J, 1) = "　"
                            Next I

                        End If

                    Next K
                End If
                ' Same renumbering as for JUGYO, with 30, 31, 40 and 41 as the codes that start a
                ' group.
                Jnum = 0

                ADD2 = Sentaku(M).numMAX
                For K = 1 To ADD2
                    Sentaku(M).intNKJH(K).intKnum = K

                    If Sentaku(M).intNKJH(K).intHOPT = 30 Or Sentaku(M).intNKJH(K).intHOPT = 31 Or
                        Sentaku(M).intNKJH(K).intHOPT = 40 Or Sentaku(M).intNKJH(K).intHOPT = 41 Then
                        Jnum = K
                    End If

                    Sentaku(M).intNKJH(K).intJnum = Jnum

                Next K

            Next M
        End If

        ' Runs once after all deletions in both tables, before the main form is re-enabled and
        ' this form closes.
        sJSSETALL(True)
        sfrmPaintALLnMe(Me)

        mdi2020.Instance.Enabled = True

        Me.Close()
    End Sub

    ''' <summary>
    ''' Centres on the parent only when the form's location lies outside mdi2020's desktop bounds.
    ''' The size is divided by GSngSysFntHRatio, so a ratio of 2 gives 170 by 180. Painting Picture1
    ''' here also fills the geometry fields that the click handler needs.
    ''' </summary>
    Private Sub frmJDHDel_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        If My.Forms.mdi2020.DesktopBounds.Contains(Me.Location) = False Then
            Call CenterToParent()
        End If

        Me.Width = 340 / GSngSysFntHRatio
        Me.Height = 360 / GSngSysFntHRatio

        Picture1_Paint(Picture1)

        Call PictJ_Paint(PicJ)
        Call PictY_Paint(PicY)


    End Sub

    '-----フォームアンロード時　移植　02/10/19
    Private Sub frmJDHDel_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Cancel is read and written back unchanged, so this handler does not block the close. The
        ' grid is repainted and the main form re-enabled on every close, whether it comes from a
        ' button or from the window's close box.
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason

        Picture1_Paint(Picture1)

        eventArgs.Cancel = Cancel

        mdi2020.Instance.Enabled = True
    End Sub

    Private Sub Picture1_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Picture1.MouseUp
        Dim Button As Integer = eventArgs.Button \ &H100000
        Dim Shift As Integer = Math.Abs(CInt((System.Windows.Forms.Control.ModifierKeys And System.Windows.Forms.Keys.Shift) = System.Windows.Forms.Keys.Shift))
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y


        Dim CNNN As Integer
        Dim PNOO As Integer
        Dim mi As Single = 2


        '%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%
        PNOO = Int(X / XOsize) + 1
        ' Maps the click to a 1-based cell using the pitch from the last Picture1_Paint: PNOO is
        ' the day column from X and CNNN the hour row from Y. For example, XOsize 50 and X 120
        ' give Int(2.4)+1 = 3.
        CNNN = Int(Y / YOsize) + 1


        ' A click past the last column or row leaves the marks unchanged.
        If PNOO > gintDay Or PNOO <= 0 Then
            Exit Sub
        End If

        If CNNN > gintHour Or CNNN <= 0 Then
            Exit Sub
        End If

        ' Only the values 0 and 1 are toggled; any other mark value is left as it is.
        Select Case gintJDEL.iNM(PNOO, CNNN)
            Case 0
                gintJDEL.iNM(PNOO, CNNN) = 1
            Case 1
                gintJDEL.iNM(PNOO, CNNN) = 0
        End Select


        Dim GR As System.Drawing.Graphics
        Dim LOBJG As Integer

        GR = Graphics.FromImage(Picture1.Image)

        ' The colour index comes from gintKihon for this cell and is replaced by 5 when the cell
        ' is marked; 5 also selects the red cross below.
        LOBJG = gintKihon.iNM(PNOO, CNNN)
        If gintJDEL.iNM(PNOO, CNNN) > 0 Then
            LOBJG = 5
        End If


        '枠の描画
        Call FandS.PRcaMaker(ClsO(LOBJG), GR,
        XOsize * (PNOO - 1) + XGsize, YOsize * (CNNN - 1) + YGsize, Xsize, Ysize)

        If LOBJG = 5 Then

            ' Two red lines of width mi run between opposite corners of the box and form an X
            ' showing that the cell is marked.
            FandS.POLNMaker(GR,
            XOsize * (PNOO - 1) + XGsize,
            YOsize * (CNNN - 1) + YGsize,
            XOsize * (PNOO - 1) + XGsize + Xsize,
            YOsize * (CNNN - 1) + YGsize + Ysize,
            RGB(255, 0, 0), mi)

            FandS.POLNMaker(GR,
                   XOsize * (PNOO - 1) + XGsize + Xsize,
                   YOsize * (CNNN - 1) + YGsize,
                   XOsize * (PNOO - 1) + XGsize,
                   YOsize * (CNNN - 1) + YGsize + Ysize,
                   RGB(255, 0, 0), mi)

        End If

        ' The Graphics is disposed before the full repaint below, which opens its own Graphics on
        ' the same image.
        GR.Dispose()

        ' Picture1_Paint redraws the whole grid, replacing the single-cell drawing above; Refresh
        ' then shows the updated image.
        sfrmPaintALLnMe(Me)
        Picture1_Paint(Picture1)
        Picture1.Refresh()
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub PicY_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PicY.MouseUp
        ' Dividing by &H100000 turns MouseButtons.Left into 1 and Right into 2. A right click
        ' exits at once; other buttons skip the toggle but still repaint.
        Dim Button As Integer = e.Button \ &H100000
        Dim X As Single = e.X
        Dim Y As Single = e.Y

        Dim NO As Integer
        Dim W As Integer


        If Button = 2 Then
            Exit Sub
        End If
        '-----マウス左ボタンが押されたとき     変更部分 89-1-11
        If Button = 1 Then
            '-----時限指定クリック時
            NO = Int((X - 1) / (PicY.Width / gintDay)) + 1

            ' NO is the day column under X. With width 300 and gintDay 6 each column is 50 wide,
            ' so X 101 gives column 3. X 0 gives Int(-0.02)+1 = 0 and is rejected here.
            If NO < 1 Then
                Exit Sub
            End If


            If NO > gintDay Then
                Exit Sub
            End If

            ' The first hour alone decides the new value for the whole column: if it is 1, every
            ' hour is cleared; otherwise every hour is set to 1.
            If gintJDEL.iNM(NO, 1) = 1 Then
                W = 0
            Else
                W = 1
            End If

            For I2 = 1 To gintHour
                gintJDEL.iNM(NO, I2) = W
            Next
        End If

        ' Only the grid is redrawn; Refresh makes the image drawn by Picture1_Paint visible.
        Picture1_Paint(Picture1)
        Picture1.Refresh()


    End Sub

    Private Sub PicJ_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PicJ.MouseUp
        Dim Button As Integer = e.Button \ &H100000
        Dim X As Single = e.X
        Dim Y As Single = e.Y

        Dim NO As Integer
        Dim W As Integer


        If Button = 2 Then
            Exit Sub
        End If
        '-----マウス左ボタンが押されたとき     変更部分 89-1-11
        If Button = 1 Then
            '-----時限指定クリック時
            NO = Int((Y - 1) / (PicJ.Height / gintHour)) + 1

            ' NO is the hour row under Y, computed as in PicY_MouseUp but from PicJ.Height and
            ' gintHour.
            If NO < 1 Then
                Exit Sub
            End If


            If NO > gintHour Then
                Exit Sub
            End If

            ' The day-1 cell alone decides the new value: 1 clears the row for every day, and any
            ' other value sets it.
            If gintJDEL.iNM(1, NO) = 1 Then
                W = 0
            Else
                W = 1
            End If

            For I1 = 1 To gintDay
                gintJDEL.iNM(I1, NO) = W
            Next

        End If

        Picture1_Paint(Picture1)
        Picture1.Refresh()


    End Sub
    ''' <summary>
    ''' Redraws the whole grid into Picture1.Image. It clears the image with ClsP, recomputes the
    ''' geometry fields, then draws each day-hour box in its gintKihon colour, or in colour 5 with a
    ''' red X when marked. On Error Resume Next skips any failing statement and continues.
    ''' </summary>
    Private Sub Picture1_Paint(ByVal eventSender As System.Object)
        Dim LOBJG As Integer
        Dim I1 As Integer
        Dim I2 As Integer
        Dim mi As Single = 2
        On Error Resume Next
        Call ClsP(Picture1)


        Dim GR As System.Drawing.Graphics
        GR = Graphics.FromImage(Picture1.Image)

        ' The box is width/(gintDay+1), the pitch width/gintDay, and the margin half their
        ' difference, which centres each box. For example, width 300 and 5 days give pitch 60, box
        ' 50 and margin 5, so day 2's box starts at 65.
        Xsize = Picture1.ClientRectangle.Width / (gintDay + 1)
        XOsize = Picture1.ClientRectangle.Width / gintDay
        XGsize = (XOsize - Xsize) / 2

        ' The same layout applies vertically with gintHour rows.
        Ysize = Picture1.ClientRectangle.Height / (gintHour + 1)
        YOsize = Picture1.ClientRectangle.Height / gintHour
        YGsize = (YOsize - Ysize) / 2


        For I1 = 1 To gintDay
            For I2 = 1 To gintHour
                LOBJG = gintKihon.iNM(I1, I2)
                If gintJDEL.iNM(I1, I2) > 0 Then
                    LOBJG = 5
                End If

                '枠の描画
                Call FandS.PRcaMaker(ClsO(LOBJG), GR,
                    XOsize * (I1 - 1) + XGsize, YOsize * (I2 - 1) + YGsize, Xsize, Ysize)

                If LOBJG = 5 Then

                    FandS.POLNMaker(GR,
                    XOsize * (I1 - 1) + XGsize,
                    YOsize * (I2 - 1) + YGsize,
                    XOsize * (I1 - 1) + XGsize + Xsize,
                    YOsize * (I2 - 1) + YGsize + Ysize,
                    RGB(255, 0, 0), mi)


                    FandS.POLNMaker(GR,
                           XOsize * (I1 - 1) + XGsize + Xsize,
                           YOsize * (I2 - 1) + YGsize,
                           XOsize * (I1 - 1) + XGsize,
                           YOsize * (I2 - 1) + YGsize + Ysize,
                           RGB(255, 0, 0), mi)

                End If

            Next
        Next
        ' The Graphics is disposed, and DoEvents lets pending messages run before returning to the
        ' caller.
        GR.Dispose()
        System.Windows.Forms.Application.DoEvents()

    End Sub
End Class
