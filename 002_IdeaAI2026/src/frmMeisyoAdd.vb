' A modal dialog that imports one category of names (class, classroom, subject or teacher, chosen
' by the text of Meisyou) from either a timetable file or a text file. On load it disables the
' main MDI window, hides the report form and sets modeFLG to 1. The Next button checks the chosen
' file, records the source in pintClassSEL, sets modeFLG to 0, runs sMakeKantan and closes. The
' Back button sets modeFLG to 2 and closes. FormClosing reads modeFLG to decide whether to restore
' the saved menu mode or mark the data as updated, and then re-enables the other windows.
Partial Public Class frmMeisyoAdd
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Set to 1 on load, 2 by Back and 0 by Next. FormClosing treats 2 and 7 as a return to the
    ''' saved mode and 0 and 6 as a finished import; any other value, such as 1 when the window is
    ''' closed directly, runs only the shared re-enable steps.
    ''' </summary>
    Private modeFLG As Integer
    '↓↓↓↓↓↓↓    2016/08/28　データテスト用に追記 ↓↓↓↓↓↓↓
    Private AtodeFLG As Integer '1:汎用～から呼ばれる : 0:通常
    '↑↑↑↑↑↑↑    2016/08/28　データテスト用に追記 ↑↑↑↑↑↑↑

    Private pintClassSEL As Integer  '1:時間割ﾌｧｲﾙから読み込む : 2:テキストファイルから読み込む
    '------ Form用 ------'
    Private Shared _Instance As frmMeisyoAdd
    ''' <summary>
    ''' Creates a new form when none exists or the previous one has been disposed, so callers can
    ''' reopen the dialog after it closes.
    ''' </summary>
    Public Shared ReadOnly Property Instance() As frmMeisyoAdd
        Get
            If _Instance Is Nothing OrElse _Instance.IsDisposed Then
                _Instance = New frmMeisyoAdd()
            End If
            Return _Instance
        End Get
    End Property
    '-------------------'
    Private Sub sMakeKantan()

        ' Both counters are bumped on every call, before any branch, even when Meisyou matches no
        ' category or pintClassSEL is neither 1 nor 2.
        ItteModosi.TesuCNT = ItteModosi.TesuCNT + 1
        ItteModosi.ItteCount = ItteModosi.ItteCount + 1
        Dim i As Integer
        Dim s As String
        '↓↓↓↓↓↓↓    2012/09/12　一旦元に戻す ↓↓↓↓↓↓↓
        If Trim(Meisyou.Text) = "クラス" Then
            ' Each category calls its ItteModosi routine with 0 before any file is read.
            ItteModosi.sItteC(0)
            Select Case pintClassSEL
                Case 1 '時間割ﾌｧｲﾙから読み込む
                    '↓↓↓↓↓↓↓    2016/01/27　ide - idexに対応 ↓↓↓↓↓↓↓
                    If LCase(Strings.Right(TextJikanFile.Text, 3)) = "ide" Or LCase(Strings.Right(Trim(TextJikanFile.Text), 4)) = "idex" Then
                        '↑↑↑↑↑↑↑    2016/01/27　ide - idexに対応 ↑↑↑↑↑↑↑
                        s = TextJikanFile.Text
                        ' In this IDE branch no colour pass follows; only the IDD and text-file
                        ' branches call subColCset.
                        Call funGetIDEfile2(s, " C    ")  'IDEファイル
                    Else
                        i = subGetiddFILE(TextJikanFile.Text, " C    ")  'IDD ファイル
                        Call subColCset()
                    End If
                Case 2 ' テキストファイルから読み込む
                    Call subClassGet(TextCSVFile.Text, 1)  'True:IDC:設定ファイル
                    Call subColCset()
            End Select
        End If

        If Trim(Meisyou.Text) = "教室" Then
            ItteModosi.sItteR(0)
            Select Case pintClassSEL
                Case 1 '時間割ﾌｧｲﾙから読み込む
                    '↓↓↓↓↓↓↓    2016/01/27　ide - idexに対応 ↓↓↓↓↓↓↓
                    If LCase(Strings.Right(TextJikanFile.Text, 3)) = "ide" Or LCase(Strings.Right(Trim(TextJikanFile.Text), 4)) = "idex" Then
                        '↑↑↑↑↑↑↑    2016/01/27　ide - idexに対応 ↑↑↑↑↑↑↑
                        s = TextJikanFile.Text
                        ' For classrooms a timetable source is read only when it is IDE or IDEX;
                        ' any other extension loads nothing here, and neither classroom source
                        ' runs a colour pass afterwards.
                        Call funGetIDEfile2(s, "  R   ") 'IDEファイル
                    End If
                Case 2 ' テキストファイルから読み込む
                    Call subRoomGet(TextCSVFile.Text)
                    Call subColRset()
            End Select
        End If

        If Trim(Meisyou.Text) = "科目" Then
            ItteModosi.sItteL(0)
            Select Case pintClassSEL
                Case 1 '時間割ﾌｧｲﾙから読み込む
                    '↓↓↓↓↓↓↓    2016/01/27　ide - idexに対応 ↓↓↓↓↓↓↓
                    If LCase(Strings.Right(TextJikanFile.Text, 3)) = "ide" Or LCase(Strings.Right(Trim(TextJikanFile.Text), 4)) = "idex" Then
                        '↑↑↑↑↑↑↑    2016/01/27　ide - idexに対応 ↑↑↑↑↑↑↑
                        s = TextJikanFile.Text
                        Call funGetIDEfile2(s, "   L  ")  'IDEファイル
                    Else
                        i = subGetiddFILE(TextJikanFile.Text, "  L   ")  'IDD ファイル
                        Call subColLset()
                    End If
                Case 2 ' テキストファイルから読み込む
                    Call subKamGet(TextCSVFile.Text)
                    Call subColLset()
            End Select
        End If

        If Trim(Meisyou.Text) = "先生" Then
            ItteModosi.sItteT(0)
            Select Case pintClassSEL
                Case 1 '時間割ﾌｧｲﾙから読み込む
                    '↓↓↓↓↓↓↓    2016/01/27　ide - idexに対応 ↓↓↓↓↓↓↓
                    If LCase(Strings.Right(TextJikanFile.Text, 3)) = "ide" Or LCase(Strings.Right(Trim(TextJikanFile.Text), 4)) = "idex" Then
                        '↑↑↑↑↑↑↑    2016/01/27　ide - idexに対応 ↑↑↑↑↑↑↑
                        s = TextJikanFile.Text
                        Call funGetIDEfile2(s, "    T ")  'IDEファイル
                    Else
                        i = subGetiddFILE(TextJikanFile.Text, "   T  ")  'IDD ファイル
                        Call subColTset()
                    End If
                Case 2 ' テキストファイルから読み込む
                    Call subTeachGet(TextCSVFile.Text)
                    Call subColTset()
            End Select

            '↓↓↓↓↓↓↓    2012/08/31,09/09　担任をセット ↓↓↓↓↓↓↓
            If gintClass > 0 Then
                Dim ii As Integer
                For ii = 1 To gintClass
                    Call sTanninSet(ii)
                Next
            End If
            '↑↑↑↑↑↑↑    2012/08/31,09/09　担任をセット ↑↑↑↑↑↑↑
        End If
        '↑↑↑↑↑↑↑    2012/09/12　一旦元に戻す ↑↑↑↑↑↑↑
    End Sub
    ''' <summary>
    ''' Gives every subject a colour from glngColorTBL in two passes, using gstrColor (slots 0 to
    ''' 32) as the list of attribute labels already seen. The first pass handles subjects whose
    ''' strZoku2 label is filled; the second handles the rest. Both tables must hold at least 33
    ''' entries.
    ''' </summary>
    Private Sub subColLset()
        ' 初期化
        Dim CntColor As Integer = 0                      ' カラーセットカウンタをリセット
        Dim noz As Integer
        For noz = 0 To 32
            gstrColor(noz) = ""                     ' セット値も空に
        Next noz

        ' ***** 色指定が規定のものは検出して色をセット *****
        Dim i2 As Integer
        For i2 = 1 To gintLesson                        ' その科目の数だけLoop
            ' Each colour is cleared before matching. A result of 0 after the search means "no
            ' match", which assumes the table entries in use are nonzero.
            Lesson(i2).lngColor = 0                    ' 先ずは科目色を0に初期化
            If Trim(Lesson(i2).strZoku2) <> "" Then     ' 色指定が規定のものか?
                ' Slot 0 stays empty after the reset, and a trimmed nonblank label cannot equal
                ' it, so real matches come from slots 1 to CntColor.
                For noz = 0 To CntColor             ' CntColorの回数だけLoop
                    If Trim(Lesson(i2).strZoku2) = gstrColor(noz) Then
                        ' 既にセットされている場合
                        Lesson(i2).lngColor = glngColorTBL(noz)
                        Exit For
                    End If
                Next noz
                If Lesson(i2).lngColor = 0 Then
                    ' A new label takes the next slot, capped at 32. Once the cap is reached, each
                    ' further new label overwrites slot 32. Example: labels A, B, A give A slot 1,
                    ' B slot 2, and the second A reuses slot 1.
                    If CntColor < 32 Then CntColor = CntColor + 1
                    gstrColor(CntColor) = Trim(Lesson(i2).strZoku2)
                    Lesson(i2).lngColor = glngColorTBL(CntColor)
                End If
            End If
        Next i2
        ' ***** 指定は無いが、頭一文字が同じ科目をセット *****
        Dim strDef As String = ""

        ' Unlabelled subjects take slots after those used by labels. Subjects next to each other
        ' whose names begin with the same character share a slot. With CntColor 2 and names M…,
        ' M…, E…, both M subjects get slot 3 and the E subject gets slot 4.
        noz = CntColor
        For i2 = 1 To gintLesson                    ' 科目の数だけLoop
            If Lesson(i2).lngColor = 0 Then              ' 色がセットされて無い場合
                ' strDef starts empty, so an empty name as the first unlabelled entry keeps noz at
                ' CntColor and takes that slot.
                If Strings.Left(Lesson(i2).strName, 1) <> strDef Then
                    strDef = Strings.Left(Lesson(i2).strName, 1)
                    noz = noz + 1
                    ' Wraps from 33 back to 1, so slot 0 is skipped. A repeated first character
                    ' that is not adjacent still advances to a new slot.
                    If noz > 32 Then noz = 1
                End If
                Lesson(i2).lngColor = glngColorTBL(noz)
            End If
        Next i2
        ' **************************************
    End Sub

    ''' <summary>
    ''' Applies the same two-pass colouring as subColLset to the Teach array, up to gintTeach,
    ''' sharing gstrColor and glngColorTBL.
    ''' </summary>
    Private Sub subColTset()
        ' 初期化
        Dim CntColor As Integer = 0                     ' カラーセットカウンタをリセット
        Dim noz As Integer
        For noz = 0 To 32
            gstrColor(noz) = ""                         ' セット値も空に
        Next noz

        ' ***** 色指定が規定のものは検出して色をセット *****
        Dim i2 As Integer
        For i2 = 1 To gintTeach                         ' その先生の数だけLoop
            Teach(i2).lngColor = 0                      ' 先ずは先生色を0に初期化
            If Trim(Teach(i2).strZoku2) <> "" Then      ' 色指定が規定のものか?
                For noz = 0 To CntColor                 ' CntColorの回数だけLoop
                    If Trim(Teach(i2).strZoku2) = gstrColor(noz) Then
                        ' 既にセットされている場合
                        Teach(i2).lngColor = glngColorTBL(noz)
                        Exit For
                    End If
                Next noz
                If Teach(i2).lngColor = 0 Then
                    If CntColor < 32 Then CntColor = CntColor + 1
                    gstrColor(CntColor) = Trim(Teach(i2).strZoku2)
                    Teach(i2).lngColor = glngColorTBL(CntColor)
                End If
            End If
        Next i2
        ' ***** 指定は無いが、頭一文字が同じ先生をセット *****
        Dim strDef As String = ""

        ' Unlabelled teachers continue after the label slots, grouped by the first character of
        ' consecutive names and wrapping from 33 back to 1.
        noz = CntColor
        For i2 = 1 To gintTeach                 ' 先生の数だけLoop
            If Teach(i2).lngColor = 0 Then             ' 色がセットされて無い場合
                If Strings.Left(Teach(i2).strName, 1) <> strDef Then
                    strDef = Strings.Left(Teach(i2).strName, 1)
                    noz = noz + 1
                    If noz > 32 Then noz = 1
                End If
                Teach(i2).lngColor = glngColorTBL(noz) ' 色をセット
            End If
        Next i2
        ' **************************************
    End Sub

    ''' <summary>
    ''' The file kind passed to fstrGetPathName depends on the category: 9 for classrooms, 8 for the
    ''' others. The current text is passed as the starting path.
    ''' </summary>
    Private Sub ComCSVFile_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComCSVFile.Click
        Dim pstrFile_Name As String = ""
        Dim pstrPath As String
        If Trim(Meisyou.Text) = "教室" Then
            pstrPath = TextCSVFile.Text
            pstrFile_Name = fstrGetPathName(9, pstrPath)  'TEXT
        Else
            pstrPath = TextCSVFile.Text
            pstrFile_Name = fstrGetPathName(8, pstrPath)  'CSV
        End If
        ' An empty result leaves the existing file name untouched.
        If pstrFile_Name <> "" Then TextCSVFile.Text = pstrFile_Name
    End Sub

    Private Sub ComJikanFile_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComJikanFile.Click
        Dim pstrFile_Name As String = ""
        Dim pstrPath As String = TextJikanFile.Text
        ' An empty result below keeps the previous name.
        pstrFile_Name = fstrGetPathName(3, pstrPath) 'CEL / IDD
        If pstrFile_Name <> "" Then TextJikanFile.Text = pstrFile_Name
    End Sub

    Private Sub ComMae_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _ComMae_0.Click
        Dim Index As Integer = CInt(eventSender.Tag)
        ' Closing with mode 2 makes FormClosing restore the menu mode that was saved on load.
        modeFLG = 2
        Me.Close()
    End Sub

    Private Sub ComTUGI_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _ComTUGI_0.Click
        Dim Index As Integer = CInt(eventSender.Tag)

        ' Both options are tested in turn. If neither is checked, pintClassSEL keeps its previous
        ' value (0 at first), and sMakeKantan then loads nothing.
        If _OptClass_1.Checked = True Then
            pintClassSEL = 1
            '時間割ファイルを開く
            If TextJikanFile.Text = "" Then
                MessageBox.Show(mdi2020.Instance, "読み込む時間割ファイルを指定してください。", "ファイル名が未入力")
                ComJikanFile.Focus()
                Exit Sub
            End If
            ' The Leave handler is called directly so the existence check runs here. It only
            ' checks when this button is the active control, and a nonzero selection length
            ' afterwards is taken as the sign that the check failed.
            Call TextJikanFile_Leave(TextJikanFile, New System.EventArgs())
            If TextJikanFile.SelectionLength > 0 Then
                ComJikanFile.Focus()
                Exit Sub
            End If
        End If

        If _OptClass_2.Checked = True Then
            pintClassSEL = 2
            'テキストファイル
            If TextCSVFile.Text = "" Then
                MessageBox.Show(mdi2020.Instance, "読み込むテキストファイルを指定してください。", "ファイル名が未入力")
                ComCSVFile.Focus()
                Exit Sub
            End If
            Call TextCSVFile_Leave(TextCSVFile, New System.EventArgs())
            If TextCSVFile.SelectionLength > 0 Then
                ComCSVFile.Focus()
                Exit Sub
            End If
        End If
        ' Set before the import so that the Close below follows the "import finished" path in
        ' FormClosing.
        modeFLG = 0

        'ファイルから名称(クラス、教室、科目、先生)を取込む
        Call sMakeKantan()

        Me.Close()
    End Sub

    Private Sub frmMeisyoAdd_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim mblnOpen As Boolean
        '初期設定

        Me.Height = CInt(178 / GSngSysFntHRatio)
        Me.Width = CInt(474 / GSngSysFntHRatio)

        ' The form is centred only when its location lies outside the MDI window's desktop bounds.
        mblnOpen = My.Forms.mdi2020.DesktopBounds.Contains(Me.Location)

        'オープン時、画面の中央にフォームを表示
        If Not mblnOpen = True Then
            Call Me.CenterToParent()
        End If
        gintDAME = 1
        AtodeFLG = 0 '通常の呼び出し
        ' The current mode is saved so that Back can restore it in FormClosing.
        gintModeBAK = gintModeFLG
        mdi2020.Instance.Enabled = False
        frmAutoReport.Instance.Hide()
        '全体的な初期設定
        modeFLG = 1
    End Sub

    Private Sub frmMeisyoAdd_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Errors in the restore calls below are skipped, so closing always continues.
        On Error Resume Next
        Dim i As Integer
        Select Case modeFLG
            Case 2, 7
                ' Mode 2 and 7 restore the saved mode and exit early, skipping sfrmPaintALL and
                ' the re-enabling of the report form.
                gintModeFLG = gintModeBAK
                subMenuSET()
                mdi2020.Instance.Enabled = True
                gintDAME = 0
                frmAutoReport.Instance.Show() ' 2006/08/20
                frmAutoReport.Instance.frmAutoReport_Paint(frmAutoReport.Instance)
                Exit Sub
            Case 0, 6
                i = gintJyugyo + gintSJyugyo
                ' After an import the menu mode is forced to 2 and gintUpdateFlg is set before the
                ' shared steps repaint everything.
                gintModeFLG = 2
                subMenuSET()
                gintUpdateFlg = 1
        End Select

        gintDAME = 0
        mdi2020.Instance.Enabled = True
        sfrmPaintALL()
        frmAutoReport.Instance.Enabled = True
        frmAutoReport.Instance.Show()
        frmAutoReport.Instance.frmAutoReport_Paint(frmAutoReport.Instance)
    End Sub

    Private Sub TextCSVFile_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextCSVFile.Leave
        ' The check runs only when the text-file option is chosen and focus has moved to the Next
        ' button, so tabbing to other controls shows no message.
        If _OptClass_2.Checked = True And Me.ActiveControl Is _ComTUGI_0 Then
            If FileExists(TextCSVFile.Text) = False Then
                '入力されたファイル名をチェックする
                MessageBox.Show(mdi2020.Instance, "指定されたテキストデータファイルは、存在しないか現在使用できません。参照ボタンを使って、別のファイルを指定してください。", "ファイルのエラー")
                Call Text_Sel(TextCSVFile)
            End If
        End If
    End Sub

    Private Sub TextJikanFile_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextJikanFile.Leave
        ' The same rule applies to the timetable file, using option 1.
        If _OptClass_1.Checked = True And Me.ActiveControl Is _ComTUGI_0 Then
            If FileExists(TextJikanFile.Text) = False Then
                '入力されたファイル名をチェックする
                MessageBox.Show(mdi2020.Instance, "指定された時間割データファイルは、存在しないか現在使用できません。参照ボタンを使って、別のファイルを指定してください。", "ファイルのエラー")
                Call Text_Sel(TextJikanFile)
            End If
        End If
        ' Runs on every leave, whether or not the check ran, so pending UI messages are handled
        ' before control returns.
        System.Windows.Forms.Application.DoEvents()
    End Sub
End Class
