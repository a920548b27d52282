' Backs part of the options form: it refills the lesson drop-downs, fills the per-class or
' per-teacher grid from the wkAfter working arrays, and handles a set of check boxes. Each handler
' copies its check state into a global integer option and stores it with SaveSetting under app
' name ideaAI2026T, section OPTION. Most handlers also repaint through sfrmPaintALLnMe, some only
' when the stored value actually changed. Every handler does nothing while sFin is False, so
' setting control states at that time neither saves nor repaints. Instance hands out one shared
' form object and builds a new one once the old one is disposed.
Imports System.ComponentModel

Partial Public Class frmOption
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so that handlers elsewhere in the class can bind to them with Handles
    ''' clauses.
    ''' </summary>
    Public WithEvents CheckSINT_NoRedYellowChofuku As CheckBox
    Public WithEvents CheckB_ZenkaijoUnlockAll As CheckBox
    Public WithEvents CheckB_DblC_Behavior As CheckBox
    Public WithEvents CheckColor As CheckBox
    Public WithEvents PicJ As PictureBox
    Public WithEvents PicY As PictureBox
    Public WithEvents CheckB_NoOverKakutei As CheckBox
    Public WithEvents _Option1_15 As RadioButton
    Public WithEvents Panel5 As Panel
    Public WithEvents Label19 As Label

    '***************************************** 
    '　教科の名前が変わった場合の付け替え
    '*****************************************
    Public Sub LessonCHG()
        ' Both combos get the same list, and index 0 holds a blank entry so that item i lines up
        ' with Lesson(i) for i = 1 to gintLesson; with gintLesson = 0 only the blank item remains.
        Dim i As Integer

        ComboL.Enabled = False
        ComboL.Items.Clear()
        ComboL.Items.Insert(0, " ")
        For i = 1 To gintLesson
            ComboL.Items.Insert(i, Trim(Lesson(i).strName))
        Next

        ' The combo is re-enabled but left hidden; nothing in this method makes it visible again.
        ComboL.Visible = False
        ComboL.Enabled = True

        ' Rebuilt the same way as ComboL so that both lists carry the same lesson indices.
        ComboL_CLTEAB.Enabled = False
        ComboL_CLTEAB.Items.Clear()
        ComboL_CLTEAB.Items.Insert(0, " ")
        For i = 1 To gintLesson
            ComboL_CLTEAB.Items.Insert(i, Trim(Lesson(i).strName))
        Next
        ComboL_CLTEAB.Visible = False
        ComboL_CLTEAB.Enabled = True
    End Sub

    '***************************************** 
    '　先生別クラス別設定のDGV描画
    '*****************************************
    Private Sub draw_DGV_CLTEAB()
        Dim i As Integer

        ' Columns are 0 to 4; column 2 is hidden below and columns 3 and 4 show lesson names.
        DGV_CLTEAB.ColumnCount = 5
        ' Any type other than 1 or 2 leaves the label text as it was.
        If wkAfterTypeOfCLTE = 1 Then
            LabelCLorTE.Text = "クラス"
        ElseIf wkAfterTypeOfCLTE = 2 Then
            LabelCLorTE.Text = "先生"
        End If

        ' Row 0 is hidden and rows 1..count hold data, so count + 2 leaves one blank row at the
        ' end; with count 5 the grid has 7 rows. From 100 upward the grid is fixed at 101 rows and
        ' the shared count is cut to 100, so there is no blank row and entries past 100 are
        ' dropped from later use of the count.
        If wkAfterMaxCountCLTE < 100 Then
            DGV_CLTEAB.RowCount = wkAfterMaxCountCLTE + 2
        Else
            DGV_CLTEAB.RowCount = 101
            wkAfterMaxCountCLTE = 100
        End If
        FandS.DGVRowH(DGV_CLTEAB, 16)
        DGV_CLTEAB.Rows(0).Visible = False '旧名削除用なので、ここに無
        DGV_CLTEAB.Columns(2).Visible = False '強制フラグ削除用なので非表示
        ' The grid is disabled and hidden while its cells are written, and shown again after the
        ' loop.
        DGV_CLTEAB.Enabled = False
        DGV_CLTEAB.Visible = False


        For i = 1 To DGV_CLTEAB.RowCount - 1
            If i <= wkAfterMaxCountCLTE Then
                DGV_CLTEAB.Item(0, i).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
                DGV_CLTEAB.Item(0, i).Value = ""
                ' A negative value in slot 0 marks the row as 無効; zero or more leaves column 1
                ' blank.
                If wkAfterCLTEs(0, i) >= 0 Then
                    DGV_CLTEAB.Item(1, i).Value = ""
                Else
                    DGV_CLTEAB.Item(1, i).Value = "無効"
                End If
                ' An index above gintLesson is reset to 0 in the working array itself, not just on
                ' screen, so the row shows Lesson(0)'s name and later readers of wkAfterCLTEs see
                ' 0.
                If wkAfterCLTEs(2, i) > gintLesson Then
                    wkAfterCLTEs(2, i) = 0
                End If
                DGV_CLTEAB.Item(3, i).Value = Trim(Lesson(wkAfterCLTEs(2, i)).strName)
                If wkAfterCLTEs(3, i) > gintLesson Then
                    wkAfterCLTEs(3, i) = 0
                End If
                DGV_CLTEAB.Item(4, i).Value = Trim(Lesson(wkAfterCLTEs(3, i)).strName)
            Else
                ' Rows past the count get all five cells cleared, including the hidden column 2,
                ' so no values from an earlier, longer fill remain.
                DGV_CLTEAB.Item(0, i).Value = ""
                DGV_CLTEAB.Item(0, i).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
                DGV_CLTEAB.Item(1, i).Value = ""
                DGV_CLTEAB.Item(2, i).Value = ""
                DGV_CLTEAB.Item(3, i).Value = ""
                DGV_CLTEAB.Item(4, i).Value = ""
            End If


        Next i

        DGV_CLTEAB.Visible = True
        DGV_CLTEAB.Enabled = True

    End Sub
    Private Sub Check1Jikan_CheckStateChanged(eventSender As Object, eventArgs As EventArgs) Handles Check1Jikan.CheckStateChanged
        Dim wkor As Integer

        ' Ignored while sFin is False, so setting the check state in code at that time does
        ' nothing here.
        If sFin = False Then Exit Sub

        wkor = 0
        If Check1Jikan.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            ' The sign of gintOPT1JKN carries on/off while its size is kept. Unchecking 3 gives -3
            ' and repaints; checking again gives 3, and since 3 is not 1 it repaints again. A
            ' value of 0 stays 0 either way.
            If gintOPT1JKN <> 0 Then wkor = 1
            gintOPT1JKN = -Math.Abs(gintOPT1JKN)
            ' The dependent time, morning and 1JKin controls follow the main check box.
            Text1JKN.Enabled = False
            CheckGOZEN.Enabled = False
            Check1JKin.Enabled = False
        Else
            If gintOPT1JKN <> 1 Then wkor = 1
            gintOPT1JKN = Math.Abs(gintOPT1JKN)
            Text1JKN.Enabled = True
            CheckGOZEN.Enabled = True
            Check1JKin.Enabled = True
        End If
        ' Saved even when nothing changed; wkor only decides whether to repaint.
        SaveSetting(appname:="ideaAI2026T", Section:="OPTION", Key:="OPT1JKN", setting:=gintOPT1JKN)
        If wkor = 1 Then sfrmPaintALLnMe(Me, False)

    End Sub

    Private Sub Check1JKin_CheckStateChanged(eventSender As Object, eventArgs As EventArgs) Handles Check1JKin.CheckStateChanged
        Dim wkor As Integer

        If sFin = False Then Exit Sub

        wkor = 0
        If Check1JKin.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            ' Stored as a plain 0/1 flag, so a repaint happens only when the flag really flips.
            If gintOPT1JKI <> 0 Then wkor = 1

            gintOPT1JKI = 0

        Else
            If gintOPT1JKI <> 1 Then wkor = 1

            gintOPT1JKI = 1

        End If
        SaveSetting(appname:="ideaAI2026T", Section:="OPTION", Key:="OPT1JKI", setting:=gintOPT1JKI)
        If wkor = 1 Then sfrmPaintALLnMe(Me, False)

    End Sub

    Private Sub CheckABC_CheckStateChanged(eventSender As Object, eventArgs As EventArgs) Handles CheckABC.CheckStateChanged
        Dim wkor As Integer

        If sFin = False Then Exit Sub

        wkor = 0
        If CheckABC.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            If gintABC <> 0 Then wkor = 1
            gintABC = 0
            ' CommandABC can be used only while the option is on.
            CommandABC.Enabled = False
        Else
            If gintABC <> 1 Then wkor = 1
            gintABC = 1
            CommandABC.Enabled = True
        End If
        SaveSetting(appname:="ideaAI2026T", Section:="OPTION", Key:="ABC", setting:=gintABC)

        ' AIに影響するオプション指定が変わったので再準備する
        Try
            ' Runs on every change, not only when wkor is set; any exception is discarded, so the
            ' saved value stands and the repaint below still runs.
            AllSJ_PrepareAI()
        Catch ex As Exception

        End Try
        If wkor = 1 Then sfrmPaintALLnMe(Me, False)

    End Sub


    Private Sub CheckChoukou_CheckStateChanged(eventSender As Object, eventArgs As EventArgs) Handles CheckChoukou.CheckStateChanged
        If sFin = False Then Exit Sub
        ' Unlike the wkor handlers, this one and the CLREN and GOZEN handlers always repaint, even
        ' if the flag already had the new value.
        If CheckChoukou.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            gintOPTCHO = 0
        Else
            gintOPTCHO = 1
        End If
        SaveSetting(appname:="ideaAI2026T", Section:="OPTION", Key:="OPTCHOU", setting:=gintOPTCHO)
        sfrmPaintALLnMe(Me, False)
    End Sub

    Private Sub CheckCLREN_CheckStateChanged(eventSender As Object, eventArgs As EventArgs) Handles CheckCLREN.CheckStateChanged
        If sFin = False Then Exit Sub
        If CheckCLREN.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            gintTCLSRen = 0
        Else
            gintTCLSRen = 1
        End If
        SaveSetting(appname:="ideaAI2026T", Section:="OPTION", Key:="OPTTCLSREN", setting:=gintTCLSRen)
        sfrmPaintALLnMe(Me, False)
    End Sub

    Private Sub CheckGOZEN_CheckStateChanged(eventSender As Object, eventArgs As EventArgs) Handles CheckGOZEN.CheckStateChanged
        If sFin = False Then Exit Sub
        If CheckGOZEN.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            gintOPTGOZEN = 0
        Else
            gintOPTGOZEN = 1
        End If

        SaveSetting(appname:="ideaAI2026T", Section:="OPTION", Key:="OPTGOZEN", setting:=gintOPTGOZEN)
        sfrmPaintALLnMe(Me, False)

    End Sub

    ''' <summary>
    ''' Same sign scheme as gintOPT1JKN, but the test differs: unchecking always repaints, while
    ''' checking repaints only if the value was negative. With -6, checking gives 6 and repaints;
    ''' checking when it is already 6 does not.
    ''' </summary>
    Private Sub CheckJIKAN_CheckStateChanged(eventSender As Object, eventArgs As EventArgs) Handles CheckJIKAN.CheckStateChanged
        Dim wkor As Integer

        If sFin = False Then Exit Sub
        wkor = 0
        If CheckJIKAN.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            wkor = 1
            gintOPTMAX = -Math.Abs(gintOPTMAX)
            TextDAY.Enabled = False
        Else
            If gintOPTMAX <> Math.Abs(gintOPTMAX) Then wkor = 1
            gintOPTMAX = Math.Abs(gintOPTMAX)
            TextDAY.Enabled = True
        End If
        SaveSetting(appname:="ideaAI2026T", Section:="OPTION", Key:="OPTMAX", setting:=gintOPTMAX)
        If wkor = 1 Then sfrmPaintALLnMe(Me, False)
    End Sub

    Private Sub CheckMASK_CheckStateChanged(eventSender As Object, eventArgs As EventArgs) Handles CheckMASK.CheckStateChanged
        Dim wkor As Integer

        If sFin = False Then Exit Sub

        wkor = 0
        If CheckMASK.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            ' Change is judged only by iNM(0,0), yet both iNM(0,0) and iNM(0,1) are set together.
            If gintMASK.iNM(0, 0) <> 0 Then wkor = 1
            gintMASK.iNM(0, 0) = 0
            gintMASK.iNM(0, 1) = 0
            CommandMASK.Enabled = False
        Else
            If gintMASK.iNM(0, 0) <> 1 Then wkor = 1
            gintMASK.iNM(0, 0) = 1
            gintMASK.iNM(0, 1) = 1
            CommandMASK.Enabled = True
        End If
        ' The whole mask structure is stored as the string returned by fstriNMComp, not as a
        ' single number.
        SaveSetting(appname:="ideaAI2026T", Section:="OPTION", Key:="OPTMASK", setting:=fstriNMComp(gintMASK))
        If wkor = 1 Then sfrmPaintALLnMe(Me, False)
    End Sub

    Private Sub CheckMASKT_CheckStateChanged(eventSender As Object, eventArgs As EventArgs) Handles CheckMASKT.CheckStateChanged
        Dim wkor As Integer

        If sFin = False Then Exit Sub

        wkor = 0
        ' CommandMASKT is enabled only while the option is on.
        If CheckMASKT.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            If gintTeachMASK <> 0 Then wkor = 1
            gintTeachMASK = 0
            CommandMASKT.Enabled = False
        Else
            If gintTeachMASK <> 1 Then wkor = 1
            gintTeachMASK = 1
            CommandMASKT.Enabled = True
        End If
        SaveSetting(appname:="ideaAI2026T", Section:="OPTION", Key:="OPTMASKT", setting:=gintTeachMASK)
        If wkor = 1 Then sfrmPaintALLnMe(Me, False)

    End Sub

    ''' <summary>
    ''' The only handler here that saves without any repaint.
    ''' </summary>
    Private Sub CheckNARABI_CheckStateChanged(eventSender As Object, eventArgs As EventArgs) Handles CheckNARABI.CheckStateChanged
        If sFin = False Then Exit Sub
        If CheckNARABI.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            gintOPTYOKO = 0
        Else
            gintOPTYOKO = 1
        End If
        SaveSetting(appname:="ideaAI2026T", Section:="OPTION", Key:="OPTYOKO", setting:=gintOPTYOKO)
    End Sub

    Private Sub CheckNIDO_CheckStateChanged(eventSender As Object, eventArgs As EventArgs) Handles CheckNIDO.CheckStateChanged
        Dim wkor As Integer
        If sFin = False Then Exit Sub
        wkor = 0
        ' Turning this off only disables CheckNIDOJS and CheckNIDOSEN; their own stored values
        ' gintONAJIJS and gintONAJIJSEN are left as they are.
        If CheckNIDO.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            If gintONAJI <> 0 Then wkor = 1
            gintONAJI = 0
            CheckNIDOJS.Enabled = False
            CheckNIDOSEN.Enabled = False
        Else
            If gintONAJI <> 1 Then wkor = 1
            gintONAJI = 1
            CheckNIDOJS.Enabled = True
            CheckNIDOSEN.Enabled = True
        End If
        SaveSetting(appname:="ideaAI2026T", Section:="OPTION", Key:="ONAJI", setting:=gintONAJI)
        If wkor = 1 Then sfrmPaintALLnMe(Me, False)

    End Sub

    Private Sub CheckNIDOBI_CheckStateChanged(eventSender As Object, eventArgs As EventArgs) Handles CheckNIDOBI.CheckStateChanged
        Dim wkor As Integer

        If sFin = False Then Exit Sub

        wkor = 0
        If CheckNIDOBI.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            ' Plain 0/1 flag; a repaint follows only when the value flips.
            If gintNIDOBI <> 0 Then wkor = 1
            gintNIDOBI = 0
        Else
            If gintNIDOBI <> 1 Then wkor = 1
            gintNIDOBI = 1
        End If
        SaveSetting(appname:="ideaAI2026T", Section:="OPTION", Key:="NIDOBI", setting:=gintNIDOBI)
        If wkor = 1 Then sfrmPaintALLnMe(Me, False)

    End Sub

    Private Sub CheckNIDOJS_CheckStateChanged(eventSender As Object, eventArgs As EventArgs) Handles CheckNIDOJS.CheckStateChanged
        Dim wkor As Integer
        If sFin = False Then Exit Sub

        wkor = 0
        ' Sub-option of CheckNIDO; it can only be changed while that box is checked, since
        ' otherwise this box is disabled.
        If CheckNIDOJS.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            If gintONAJIJS <> 0 Then wkor = 1
            gintONAJIJS = 0
        Else
            If gintONAJIJS <> 1 Then wkor = 1
            gintONAJIJS = 1
        End If
        SaveSetting(appname:="ideaAI2026T", Section:="OPTION", Key:="ONAJIJS", setting:=gintONAJIJS)
        If wkor = 1 Then sfrmPaintALLnMe(Me, False)

    End Sub

    Private Sub CheckNIDOSEN_CheckStateChanged(eventSender As Object, eventArgs As EventArgs) Handles CheckNIDOSEN.CheckStateChanged
        Dim wkor As Integer
        If sFin = False Then Exit Sub

        wkor = 0
        ' Second sub-option of CheckNIDO, handled the same way as CheckNIDOJS but stored under key
        ' ONAJIJSEN.
        If CheckNIDOSEN.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            If gintONAJIJSEN <> 0 Then wkor = 1
            gintONAJIJSEN = 0
        Else
            If gintONAJIJSEN <> 1 Then wkor = 1
            gintONAJIJSEN = 1
        End If
        SaveSetting(appname:="ideaAI2026T", Section:="OPTION", Key:="ONAJIJSEN", setting:=gintONAJIJSEN)
        If wkor = 1 Then sfrmPaintALLnMe(Me, False)

    End Sub

    Private Sub CheckNoTndm_CheckStateChanged(eventSender As Object, eventArgs As EventArgs) Handles CheckNoTndm.CheckStateChanged
        Dim wkor As Integer

        If sFin = False Then Exit Sub
        wkor = 0
        ' Another 0/1 flag; the value is saved every time, but the repaint happens only on an
        ' actual flip.
        If CheckNoTndm.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            If gintNoTndm <> 0 Then wkor = 1
            gintNoTndm = 0
        Else
            If gintNoTndm <> 1 Then wkor = 1
            gintNoTndm = 1
        End If

        SaveSetting(appname:="ideaAI2026T", Section:="OPTION", Key:="NOTNDM", setting:=gintNoTndm)

        If wkor = 1 Then sfrmPaintALLnMe(Me, False)

    End Sub

    '' シングルトン
    Public Shared ReadOnly Property Instance As frmOption
        Get
            ' A form that was closed and disposed cannot be shown again, so the next access builds
            ' a fresh frmOption; until then every caller gets the same object.
            If _instance Is Nothing OrElse _instance.IsDisposed Then
                _instance = New frmOption
            End If
            Return _instance
        End Get
    End Property
End Class
