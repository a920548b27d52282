' Shows every lesson (科目) as a tile drawn into its own PictureBox inside PanelPBAR, and lets the
' user add, search, sort, zoom, page through and open lessons for detailed editing. Load sizes the
' form and works out how many tiles fit; frmLessonA_Paint then computes the grid (XX columns, yy
' rows, Pcount tiles per page), positions each tile and calls Picture1_Paint on every visible one.
' Picture1_Paint draws either a day-by-hour grid of slot colours and red mask marks, or a text
' summary of the lesson's options, depending on MojFLGL. All lesson data lives in shared globals
' such as Lesson, InLesson2020 and gintLesson. The sFin flag keeps the checkbox and resize
' handlers idle until a layout pass has finished.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Public Class frmLessonA
  Inherits System.Windows.Forms.Form
  ''' <summary>
  ''' Number of tile columns that fit the form width; Load and Paint both recompute it, and Paint
  ''' returns at once while it is zero.
  ''' </summary>
  Dim XX As Integer
  ''' <summary>
  ''' Tiles per page. In the legacy UI it is XX * yy; otherwise it equals gintLesson, so every tile
  ''' sits on one scrolling page.
  ''' </summary>
  Dim Pcount As Integer
  Dim yy As Integer
  ''' <summary>
  ''' 1-based lesson index of the first tile on the current page; Paint snaps it back to a multiple
  ''' of Pcount plus 1.
  ''' </summary>
  Dim CurPoint As Integer
  Dim modeFLG, updateFLG As Integer
  Dim popupMODE As Integer
  ''' <summary>
  ''' Base font size, derived in Paint from the tile size; every text position in Picture1_Paint is
  ''' a multiple of it.
  ''' </summary>
  Dim fonSZ As Single
  ''' <summary>
  ''' 1.3 times fonSZ, used as the height of the name band above the slot grid.
  ''' </summary>
  Dim fonSZW As Single
  ''' <summary>
  ''' Zoom factor tying tile size to the calendar: ViewXpL = gintDay * 26 * fonSZRate.
  ''' </summary>
  Dim fonSZRate As Double
  ''' <summary>
  ''' Drawn slot cell size in pixels, 80% of the pitch held in pXX and pYY.
  ''' </summary>
  Dim pX, pY As Single
  Dim pXX, pYY As Single
  Dim busy As Integer
  ''' <summary>
  ''' Tile array indexed by lesson number; element 0 is unused, which is why Paint compares Length -
  ''' 1 with gintLesson. Each tile's Tag carries its index for the mouse handlers.
  ''' </summary>
  Public Picture1() As PictureBox
  ''' <summary>
  ''' True only after a layout pass completes. Paint clears it on entry, so handlers triggered while
  ''' CheckState is set in Load do nothing.
  ''' </summary>
  Private sFin As Boolean = False

  <System.Diagnostics.DebuggerNonUserCode()> _
  Public Sub New()
    MyBase.New()
    InitializeComponent()
    ' Every instance opens as a child of the MDI window, and that window is shown first.
    MdiParent = mdi2020.Instance
    mdi2020.Instance.Show()
  End Sub

#Region "シングルトン生成（インスタンス）"
  Private Shared _instance As frmLessonA
  Public Shared ReadOnly Property Instance() As frmLessonA
    Get
      ' A form that was closed is disposed, so a fresh one is built rather than handing back a
      ' dead instance.
      If _instance Is Nothing OrElse _instance.IsDisposed Then
        _instance = New frmLessonA
      End If
      Return _instance
    End Get
  End Property
#End Region

  Private Sub Check1_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check1.CheckStateChanged
    If sFin = False Then Exit Sub
    ' CheckState 1 is Checked. Text mode (MojFLGL = 1) never draws the abbreviated class names, so
    ' the abbreviation checkbox is disabled while it is on.
    If Check1.CheckState = 1 Then
      MojFLGL = 1
      CheckR.Enabled = False
    Else
      MojFLGL = 0
      CheckR.Enabled = True
    End If
    sfrmPaintALL()
  End Sub

  Private Sub Check2_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check2.CheckStateChanged
    If sFin = False Then Exit Sub
    If Check2.CheckState = 1 Then   '1:ON
      gintLColorFlg = 1
      If gintLesson > 0 Then
        '名称カラーが設定されていない時には自動設定する
        Dim I, K, mi As Integer
        Dim LB2 As String
        Dim FLG2 As Integer
        FLG2 = 0
        ' FLG2 becomes 1 if any lesson already has a colour; the automatic assignment is offered
        ' only when all of them are still 0.
        For I = 1 To gintLesson
          If Lesson(I).lngColor <> 0 Then
            FLG2 = 1
            Exit For
          End If
        Next I
        If FLG2 = 0 Then
          If MessageBox.Show(mdi2020.Instance, "科目のカラーを自動設定しますか", "カラーの使用", _
                             MessageBoxButtons.YesNo) = System.Windows.Forms.DialogResult.Yes Then
            'カラー表示名称配列の整理
            mi = 0
            ' Clears the 33 colour-name slots, 0 to 32.
            For K = 0 To 32
              gstrColor(K) = ""
            Next K
            '統合属性２を順番に処理
            For I = 1 To gintLesson
              ' A lesson with a non-blank strZoku2 takes the colour of the slot holding the same
              ' name, or else opens the next slot. Slot 0 stays "" and never matches a trimmed
              ' non-blank name, so the first name lands in slot 1. Example: A, B, A gives the
              ' colours of slots 1, 2 and 1.
              Lesson(I).lngColor = 0
              If Trim(Lesson(I).strZoku2) <> "" Then
                For K = 0 To mi
                  If Trim(Lesson(I).strZoku2) = gstrColor(K) Then
                    Lesson(I).lngColor = glngColorTBL(K)
                    Exit For
                  End If
                Next K
                If Lesson(I).lngColor = 0 Then
                  ' Once mi reaches 32 it stops growing, so every further new name overwrites slot
                  ' 32 and shares its colour.
                  If mi < 32 Then mi = mi + 1
                  gstrColor(mi) = Trim(Lesson(I).strZoku2)
                  Lesson(I).lngColor = glngColorTBL(mi)
                End If
              End If
            Next I
            '科目の先頭で整理
            LB2 = ""
            ' Lessons still uncolourless (blank strZoku2) are grouped by the first character of
            ' their name, numbering on from mi and wrapping from 32 to 1. Example: mi = 2 and
            ' names 国語, 国語2, 数学 get slots 3, 3 and 4.
            K = mi
            For I = 1 To gintLesson
              If Lesson(I).lngColor = 0 Then
                If Microsoft.VisualBasic.Left(Lesson(I).strName, 1) <> LB2 Then
                  LB2 = Microsoft.VisualBasic.Left(Lesson(I).strName, 1)
                  K = K + 1
                  If K > 32 Then K = 1
                End If
                Lesson(I).lngColor = glngColorTBL(K)
              End If
            Next I
          End If
        End If
      End If
    Else
      ' Turning the option off only clears the flag; the assigned colours stay on the lessons.
      gintLColorFlg = 0
    End If
    sfrmPaintALL()
  End Sub

  Private Sub CheckR_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckR.CheckStateChanged
    If sFin = False Then Exit Sub
    If CheckR.CheckState = 1 Then   '1:ON
      RyakFLGL = 1
    Else
      RyakFLGL = 0
    End If
    ' Persists the abbreviation flag under the SIZE section of the application's settings.
    SaveSetting("ideaAI2026T", "SIZE", "RyakFLGL", CStr(RyakFLGL))
    sfrmPaintALL()
  End Sub

  Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
    On Error Resume Next
    Me.Close()
  End Sub

  Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
    TesuCNT = TesuCNT + 1
    ItteCount = ItteCount + 1
    ' sItteL is passed the index the new lesson will take before gintLesson is incremented.
    sItteL(gintLesson + 1)
    gintLesson = gintLesson + 1
    ' Lesson and InLesson2020 are grown together so both stay indexed 1 to gintLesson.
    ReDim Preserve Lesson(gintLesson)
    ReDim Preserve InLesson2020(gintLesson)
    On Error Resume Next
    Lesson(gintLesson) = New tblLesson(gintKihon)
    Lesson(gintLesson).intNum = gintLesson
    Lesson(gintLesson).strName = "新規"
    Lesson(gintLesson).strName1 = "新規"
    Lesson(gintLesson).strName2 = "新規"
    Lesson(gintLesson).intSchool = GintGakkoFLG
    Lesson(gintLesson).intLEN = 1
    InLesson2020(gintLesson) = New TblIN2020(True)
    ' Jumps to the page holding the new lesson. Example: Pcount = 6, CurPoint = 1, gintLesson now
    ' 7: 7 + 1 - 6 = 2 > 1, so CurPoint = Int(6 / 6) * 6 + 1 = 7.
    If gintLesson + 1 - Pcount > CurPoint Then
      CurPoint = Int((gintLesson - 1) / Pcount) * Pcount + 1
    End If
    frmLessonA_Paint(Me)
  End Sub

  ''' <summary>
  ''' Has no Handles clause; Load attaches it to the four _Command3_n buttons. Tag 0 is next page, 1
  ''' previous page, 2 zoom in, 3 zoom out.
  ''' </summary>
  Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
    Dim Index As Integer = eventSender.Tag
    On Error Resume Next
    Dim II As Object
    Select Case Index
      Case 0
        ' Moves forward only when at least one lesson lies beyond the current page.
        If CurPoint + Pcount <= gintLesson Then
          If gintLesson > 0 And gintLesson > Pcount Then
            For Each II In Picture1
            Next II
          End If
          CurPoint = CurPoint + Pcount
          frmLessonA_Paint(Me)
        End If
      Case 1
        If CurPoint > 1 Then
          If gintLesson > 0 And gintLesson > Pcount Then
            For Each II In Picture1
            Next II
          End If
          CurPoint = CurPoint - Pcount
          ' Clamps to the first page when the step back overshoots.
          If CurPoint < 1 Then
            CurPoint = 1
          End If
          frmLessonA_Paint(Me)
        End If
      Case 3
        ' Zoom out steps by 1 and stops at a rate of 2, while zoom in steps by 2. Example with
        ' gintDay = 5, gintHour = 6 and rate 4 going to 3: ViewXpL = 390 and ViewYpL = 6 * 78 + 78
        ' = 546, the extra 26 * rate being the name band.
        If fonSZRate > 2 Then
          If gintLesson > 0 And gintLesson > Pcount Then
            For Each II In Picture1
            Next II
          End If
          fonSZRate = fonSZRate - 1
          ViewXpL = gintDay * 26 * fonSZRate
          ViewYpL = gintHour * 26 * fonSZRate + 26 * fonSZRate
          frmLessonA_Paint(Me)
        End If
      Case 2
        ' Zoom in only while the enlarged tile is narrower than the MDI parent
        ' (pixels x 15 gives twips).
        If gintDay * 26 * (fonSZRate + 2) < 15 * mdi2020.Instance.Width Then
          If gintLesson > 0 And gintLesson > Pcount Then
            For Each II In Picture1
            Next II
          End If
          fonSZRate = fonSZRate + 2
          ViewXpL = gintDay * 26 * fonSZRate
          ViewYpL = gintHour * 26 * fonSZRate + 26 * fonSZRate
          frmLessonA_Paint(Me)
        End If
    End Select
  End Sub

  Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Click
    ' The sort dialog is modal, so renumbering, the recalculation and the repaint run only after
    ' it closes.
    frmLSort.Instance.ShowDialog(mdi2020.Instance)
    ReNumLesson()
    sJSSETALL(True)
    sfrmPaintALL()
  End Sub

  Private Sub Command5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command5.Click
    ' Labels the shared name dialog for lessons before showing it modally.
    frmMeisyoAdd.Instance.Meisyou.Text = "科目"
    frmMeisyoAdd.Instance.ShowDialog(mdi2020.Instance)
  End Sub

  ''' <summary>
  ''' Re-entry guard for the search button, cleared on every exit path.
  ''' </summary>
  Dim no As Boolean
  Private Sub Command6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Click
    If no = True Then Exit Sub

    no = True
    On Error GoTo Error_Renamed
    Dim MES As String
    Dim counter As Integer
    Dim I2 As Integer
    Dim II As Object
    ' Each match gets its own detail window.
    Dim mesForm As frmLessonS
    If gintLesson > 0 Then
      counter = 0
      ' An empty answer (including Cancel) skips the search.
      MES = InhInputBox("検索する科目名称を入力してください" + vbCr + vbCr & "名称に検索文字列が含まれる科目の詳細設定ウインドウを開きます", "科目名称の検索", "", -1, -1)
      If MES <> "" Then
        For I2 = 1 To gintLesson
          ' Every lesson whose trimmed name contains the trimmed text gets a detail window, with
          ' gintLNO set to that lesson first.
          If InStr(Trim(Lesson(I2).strName), Trim(MES)) <> 0 Then
            counter = 1
            gintLNO = I2
            Me.WindowState = FormWindowState.Normal
            For Each II In mdi2020.Instance.MdiChildren
              If "frmLessonS" = II.Name Then
                ' If a detail window already shows this lesson, it is raised and the whole search
                ' ends here, so later matches are not opened.
                If Val(II.lblLesson.Text) = I2 Then
                  II.Show()
                  II.WindowState = 0
                  II.BringToFront()
                  no = False
                  Exit Sub
                End If
              End If
            Next II
            mesForm = New frmLessonS
            mesForm.Show()
            mesForm.BringToFront()
          End If
        Next I2
        If counter = 0 Then MessageBox.Show(mdi2020.Instance, "[" & MES & "]を含む科目が見つかりませんでした", _
                                            "科目名称の検索", MessageBoxButtons.OK, MessageBoxIcon.Error)
      End If
    End If
    no = False
    On Error Resume Next
    Exit Sub
Error_Renamed:
    ' Any error lands at L0, which releases the guard and shows the resource message.
    Resume L0
L0:
    no = False
    MessageBox.Show(mdi2020.Instance, "メモリまたはディスク容量が不足してきました", "システムリソース不足")
  End Sub

  Private Sub frmLessonA_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
    ' The form and the other windows stay disabled until layout is done.
    Me.Enabled = False
    gLessonAFLG = 1
    Dim counter As Integer = 0
    modeFLG = 0
    updateFLG = 0
    popupMODE = 0
    CurPoint = 1
    sfrmEnableALLnMe(Me, False)
    ' These assignments fire CheckStateChanged, but sFin is still False, so nothing repaints or is
    ' saved.
    Check1.CheckState = MojFLGL
    Check2.CheckState = gintLColorFlg
    CheckR.CheckState = RyakFLGL

    ' Removing before adding keeps one subscription per button if Load runs again.
    RemoveHandler _Command3_0.Click, AddressOf Command3_Click
    AddHandler _Command3_0.Click, AddressOf Command3_Click ' 次頁　別ウインドウ
    RemoveHandler _Command3_1.Click, AddressOf Command3_Click
    AddHandler _Command3_1.Click, AddressOf Command3_Click ' 前頁　別ウインドウ
    RemoveHandler _Command3_2.Click, AddressOf Command3_Click
    AddHandler _Command3_2.Click, AddressOf Command3_Click 'サイズ大きく　別ウインドウ
    RemoveHandler _Command3_3.Click, AddressOf Command3_Click
    AddHandler _Command3_3.Click, AddressOf Command3_Click 'サイズ小さく　別ウインドウ

    On Error GoTo Errorhandler
    Call PictureBoxARM(Picture1, gintLesson, False)
    ' FormClosing stores 15 times the size, so dividing by 15 restores the last size; 0 means no
    ' saved size yet, and the default of 386 x 271 is used.
    If ViewXFL = 0 Then
      Me.Width = 386
      Me.Height = 271
    Else
      Me.Width = 0.06666666666666667 * ViewXFL
      Me.Height = 0.06666666666666667 * ViewYFL
      ' 1440 TWIPS/INCH
      ' 96 PIXELS /INCH
    End If
    ' The default tile is 130 units per day and per hour plus one band, i.e. fonSZRate 5. With 5
    ' days and 6 hours that is 650 x 910.
    If ViewXpL = 0 Then
      ViewXpL = gintDay * 130
      ViewYpL = gintHour * 130 + 130
    End If
    ' Columns are the usable width divided by the tile pitch with a 5% gap. Example, width 386 and
    ' ratio 1: (5790 - 60) / 682.5 = 8.39, so 8 columns; height 271 gives (4065 - 820) / 955.5 =
    ' 3.39, so 3 rows and Pcount 24.
    XX = Int((15 * Me.Width - 60 / GSngSysFntHRatio) / (ViewXpL * 1.05))
    yy = Int((15 * Me.Height - 820 / GSngSysFntHRatio) / (ViewYpL * 1.05))
    If XX = 0 Then XX = 1
    If yy = 0 Then yy = 1
    Pcount = XX * yy
    sfrmEnableALLnMe(Me, True)
    Call frmLessonA_Paint(Me)
    sFin = True
    Me.Enabled = True
    ' MESfrmLessonA is set only in the branch with lessons, so the empty-list guide reappears on
    ' each open until a lesson exists.
    If MESfrmLessonA = 0 Then
      If gintLesson = 0 Then
        gstrGuideMES(1) = "科目の登録や編集を行います。[追加]や[ファイルから追加取込]ボタンで科目を登録します。" + vbCr +
          vbCr + "[追加]ボタンを一度クリックすると末尾に「新規」の名称の科目が登録されます。" + vbCr +
          vbCr + "名称部分をダブルクリックして詳細ウインドウを開き名称の編集や詳細設定を行います。" + vbCr +
          vbCr + "名称の簡単設定を行うとまとめて初期入力が可能です"

        gintGuideFLG = 1
        frmAutoReport.Instance.Visible = True
        gintGuideNum = 0
      Else
        gstrGuideMES(1) = "科目の編集や追加登録をおこないます。拡大や縮小のボタンで表示サイズを変更出来ます。" + vbCr +
          vbCr + "タイルのように表示されている科目をダブルクリックすると詳細設定のウインドウがひらきます。" + vbCr +
          vbCr + "名称や略称の編集や科目毎のオプションは詳細設定ウインドウで行います"
        gintGuideFLG = 1
        frmAutoReport.Instance.Visible = True
        gintGuideNum = 0
        MESfrmLessonA = 1
      End If
    End If
    Exit Sub
Errorhandler:
    Select Case Err.Number
      ' Error 7 re-runs the failing statement; counter allows six retries before the form closes.
      ' Any other error is reported and execution continues with the next statement.
      Case Is = 7
        If counter > 5 Then
          MessageBox.Show(mdi2020.Instance, "メモリまたはディスクの作業領域が不足しています。処理を正常に続けられません。", _
                          "memory error", MessageBoxButtons.OK, MessageBoxIcon.Error)
          Me.Close()
          Exit Sub
        Else
          counter = counter + 1
          Resume
        End If
      Case Else
    End Select
    MessageBox.Show(mdi2020.Instance, "Load Error " & CStr(Err.Number), "Load Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
    Resume Next
  End Sub

  Private Sub Command7_Click(sender As Object, e As EventArgs) Handles Command7.Click
    frmLessonOPTSel.Instance.ShowDialog(mdi2020.Instance)
  End Sub

  ''' <summary>
  ''' Called directly rather than as a Paint event handler. The block for the new UI places the
  ''' tiles first, so the panel's scrollbar state is current; the common block then recomputes the
  ''' grid and draws.
  ''' </summary>
  Sub frmLessonA_Paint(ByVal eventSender As System.Object)
    Dim I As Integer
    Dim store As Control
    sFin = False
    ' An early return here leaves sFin False, keeping the resize and checkbox handlers idle until
    ' a later call completes.
    If XX = 0 Or Me.WindowState = FormWindowState.Minimized Then Exit Sub
    Me.SuspendLayout()
    ' In the legacy UI the panel is scrolled back to the top so the paged tiles are placed from
    ' the origin.
    If GBolUseLegacyUI AndAlso PanelPBAR.VerticalScroll.Visible Then
      PanelPBAR.VerticalScroll.Value = PanelPBAR.VerticalScroll.Minimum
    End If
    '---------- FIXED (new UI / 初期可視範囲 両Modeセル分取得) 2026/09/08 ----------
    If Not GBolUseLegacyUI Then
      ' CInt(True) is -1, so a visible vertical scrollbar raises the width deduction from 300 to
      ' 510.
      XX = Int((15 * Me.Width - (300 - CInt(PanelPBAR.VerticalScroll.Visible) * 210) / GSngSysFntHRatio) / (ViewXpL * 1.05))
      ' MAGIC DO NOT DELETE AND CHANGE BELOW / 下記300,210,1120などマジックナンバー含。消すと崩れ
      yy = Int((15 * Me.Height - 1120 / GSngSysFntHRatio) / (ViewYpL * 1.05))
      '---------- MAGIC DO NOT DELETE AND CHANGE ABOVE / 上記300,210,1120などマジックナンバー含。消すと崩れ ----------
      If XX = 0 Then
        Me.Width = 0.06666666666666667 * (ViewXpL * 1.05)
        XX = 1
      End If
      If yy = 0 Then
        Me.Height = 0.06666666666666667 * (ViewYpL * 1.05 + 120 + 1000)
        yy = 1
      End If
      If Not GBolUseLegacyUI AndAlso gintLesson > 0 Then
        Pcount = gintLesson
      Else
        Pcount = XX * yy
      End If
      If gintLesson > 0 Then
        ' Rebuilds the tile array when its size no longer matches the lesson count. The panel
        ' travels through a Control variable and is cast back from whatever PrePictureBox leaves
        ' in store.
        If Picture1.Length - 1 <> gintLesson Then
          store = PanelPBAR
          Call PrePictureBox(store, Picture1, gintLesson)
          PanelPBAR = CType(store, Panel)
        End If
        For I = 1 To gintLesson
          ' And binds tighter than OrElse: in the new UI every tile is shown; otherwise only
          ' indexes CurPoint to CurPoint + Pcount - 1.
          If Not GBolUseLegacyUI OrElse I >= CurPoint And I < CurPoint + Pcount Then
            Picture1(I).Width = 0.06666666666666667 * ViewXpL
            Picture1(I).Height = 0.06666666666666667 * ViewYpL
            ' Column is (I - 1) Mod XX and row is ((I - 1) Mod Pcount) \ XX. Example: XX = 3, I =
            ' 5 gives column 1, row 1. AutoScrollPosition is zero or negative, so adding it keeps
            ' tiles aligned with the scrolled panel.
            Picture1(I).Left = 0.06666666666666667 * ((((I - 1) Mod XX) * ViewXpL) * 1.05 + 10) + PanelPBAR.AutoScrollPosition.X
            Picture1(I).Top = 0.06666666666666667 * (Int(((I - 1) Mod Pcount) / XX) * ViewYpL * 1.05 + 30 / GSngSysFntHRatio) + PanelPBAR.AutoScrollPosition.Y
            Picture1(I).Visible = True
          Else
            Picture1(I).Visible = False
          End If
        Next I
      End If
    End If
    PanelPBAR.AutoScroll = Not GBolUseLegacyUI
    Check2.CheckState = gintLColorFlg
    _Command3_0.Visible = GBolUseLegacyUI
    _Command3_1.Visible = GBolUseLegacyUI
    ' gintDAME moves from 0 to 2 for this pass and goes back at the end only if it is still 2, so
    ' a value set elsewhere is left alone.
    If gintDAME = 0 Then gintDAME = 2
    '---------- FIXED (new UI / 初期可視範囲 両Modeセル分取得) 2026/09/08 ----------
    XX = Int((15 * Me.Width - (300 - CInt(PanelPBAR.VerticalScroll.Visible) * 210) / GSngSysFntHRatio) / (ViewXpL * 1.05))
    ' MAGIC DO NOT DELETE AND CHANGE BELOW / 下記300,210,1120などマジックナンバー含。消すと崩れ
    yy = Int((15 * Me.Height - 1120 / GSngSysFntHRatio) / (ViewYpL * 1.05))
    '---------- MAGIC DO NOT DELETE AND CHANGE ABOVE / 上記300,210,1120などマジックナンバー含。消すと崩れ ----------
    If XX = 0 Then
      Me.Width = 0.06666666666666667 * (ViewXpL * 1.05)
      XX = 1
    End If
    If yy = 0 Then
      Me.Height = 0.06666666666666667 * (ViewYpL * 1.05 + 120 + 1000)
      yy = 1
    End If
    If Not GBolUseLegacyUI AndAlso gintLesson > 0 Then
      Pcount = gintLesson
    Else
      Pcount = XX * yy
    End If
    ' The zoom rate is recovered from the tile size as the smaller of the width and height ratios.
    ' Example: 650 x 910 with 5 days and 6 hours gives min(5, 5.83) = 5, and fonSZ = min(6.19,
    ' 4.56) = 4.56.
    fonSZRate = ViewXpL / 26 / gintDay
    If fonSZRate > ViewYpL / 26 / gintHour Then fonSZRate = ViewYpL / 26 / gintHour
    fonSZ = ViewXpL / 21 / 5
    If fonSZ > ViewYpL / 21 / 9.5 Then fonSZ = ViewYpL / 21 / 9.5
    If fonSZRate = 0 Then fonSZRate = ViewXpL / 20 / gintDay
    fonSZW = fonSZ * 1.3F
    ' Slot pitch is (tile size - 80) per day or hour, divided by 15 for pixels; the drawn cell is
    ' 80% of it. Example: (650 - 80) / 5 / 15 gives a pitch of 7.6 and a cell of 6.08.
    pX = (ViewXpL - 80) / gintDay * 0.8 / 15
    pXX = (ViewXpL - 80) / gintDay / 15
    pY = (ViewYpL - fonSZW * 15 - 80) / gintHour * 0.8 / 15
    pYY = (ViewYpL - fonSZW * 15 - 80) / gintHour / 15
    If Pcount > 1 Then
      ' Snaps to the start of a page. Example: Pcount 6 and CurPoint 9 give 7.
      CurPoint = Int((CurPoint - 1) / Pcount) * Pcount + 1
    End If
    ' The new UI always starts at lesson 1.
    If CurPoint > gintLesson OrElse Not GBolUseLegacyUI Then CurPoint = 1
    If gintLesson >= 0 Then
      If Picture1.Length - 1 <> gintLesson Then
        store = PanelPBAR
        Call PrePictureBox(store, Picture1, gintLesson)
        PanelPBAR = CType(store, Panel)
      End If
    End If
    ' Error 340 retries the same statement; any other error continues with the next one.
    On Error GoTo Errorkun
    Text = "科目：　" & CStr(gintLesson) & "科目"
    If gintLesson > 0 Then
      For I = 1 To gintLesson
        If Not GBolUseLegacyUI OrElse I >= CurPoint And I < CurPoint + Pcount Then
          ' Lessons with intSpecialP set get a grey background.
          If Lesson(I).intSpecialP >= 1 Then
            Picture1(I).BackColor = System.Drawing.Color.LightGray
          Else
            Picture1(I).BackColor = SystemColors.Control
          End If
          Picture1(I).Width = 0.06666666666666667 * ViewXpL
          Picture1(I).Height = 0.06666666666666667 * ViewYpL
          Picture1(I).Left = 0.06666666666666667 * ((((I - 1) Mod XX) * ViewXpL) * 1.05 + 10) + PanelPBAR.AutoScrollPosition.X
          Picture1(I).Top = 0.06666666666666667 * (Int(((I - 1) Mod Pcount) / XX) * ViewYpL * 1.05 + 30 / GSngSysFntHRatio) + PanelPBAR.AutoScrollPosition.Y
          Picture1(I).Visible = True
          Call Picture1_Paint(Picture1(I))
          ' Removing before adding keeps one handler per tile across repeated paints.
          RemoveHandler Picture1(I).DoubleClick, AddressOf Picture1_DoubleClick
          AddHandler Picture1(I).DoubleClick, AddressOf Picture1_DoubleClick
          RemoveHandler Picture1(I).MouseUp, AddressOf Picture1_MouseUp
          AddHandler Picture1(I).MouseUp, AddressOf Picture1_MouseUp
        Else
          Picture1(I).Visible = False
        End If
      Next I
    End If
    For Each dv As PictureBox In Picture1
      ' Only visible tiles that are not yet children of the panel are added.
      If PanelPBAR.Controls.Contains(dv) = False AndAlso dv.Visible = True Then
        PanelPBAR.Controls.Add(dv)
      End If
    Next
    Me.ResumeLayout(True)
    If gintDAME = 2 Then gintDAME = 0
    sFin = True
    Exit Sub
Errorkun:
    If Err.Number = 340 Then
      Resume
    End If
    Resume Next
  End Sub

  Private Sub ButtonMultiDelete_Click(sender As Object, e As EventArgs) Handles ButtonMultiDelete.Click
#Disable Warning BC42016 ' 暗黙的な変換 'frmCurriculum_DEL' から 'FrmCRLT_DEL' への変換です。
    Dim frmCurriculum_DEL As New FrmCRLT_DEL
#Enable Warning BC42016 ' 暗黙的な変換 'frmCurriculum_DEL' から 'FrmCRLT_DEL' への変換です。
    ' Kind 3 selects lessons in the delete dialog. The form is disposed explicitly because closing
    ' a dialog shown with ShowDialog does not dispose it.
    frmCurriculum_DEL.INT_DEL_CRLT_KIND = 3
    frmCurriculum_DEL.ShowDialog(mdi2020.Instance)
    frmCurriculum_DEL.Dispose()
  End Sub

  Private Sub frmLessonA_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
    If sFin = False Then Exit Sub
    frmLessonA_Paint(Me)
  End Sub

  Private Sub frmLessonA_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    Dim II As Object
    On Error Resume Next
    ' Restores the normal state first so the saved width and height are the restored size, not a
    ' minimised or maximised one.
    Me.WindowState = FormWindowState.Normal
    On Error Resume Next
    For Each II In mdi2020.Instance.MdiChildren
      ' Detail windows are closed together with the list.
      If "frmLessonS" = II.Name Then
        II.Close()
      End If
    Next II
    ViewXFL = 15 * Me.Width
    ViewYFL = 15 * Me.Height
    SaveSetting("ideaAI2026T", "SIZE", "ViewXpL", CStr(ViewXpL))
    SaveSetting("ideaAI2026T", "SIZE", "ViewYpL", CStr(ViewYpL))
    SaveSetting("ideaAI2026T", "SIZE", "ViewXFL", CStr(ViewXFL))
    SaveSetting("ideaAI2026T", "SIZE", "ViewYFL", CStr(ViewYFL))
    gLessonAFLG = 0
  End Sub

  ''' <summary>
  ''' Re-entry guard for the double-click handler.
  ''' </summary>
  Dim np As Boolean
  Sub Picture1_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
    Dim I2 As Integer
    Dim II As Object
    ' The tile's Tag holds its lesson index; a tile without a numeric tag is ignored.
    If IsNumeric(eventSender.Tag) = False Then Exit Sub
    I2 = eventSender.Tag
    If np = True Then Exit Sub
    np = True
    gintLNO = I2
    Me.WindowState = FormWindowState.Normal
    For Each II In mdi2020.Instance.MdiChildren
      If "frmLessonS" = II.Name Then
        If Val(II.lblLesson.Text) = I2 Then
          II.Show()
          II.WindowState = 0
          II.BringToFront()
          np = False
          Exit Sub
        End If
      End If
    Next II
    Dim Form1 As New frmLessonS
    Form1.Show()
    Form1.BringToFront()
    np = False
  End Sub

  Private Sub Picture1_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs)
    ' MouseButtons values are multiples of &H100000, so Right (&H200000) becomes 2 and Left
    ' becomes 1; only the right button continues.
    Dim Button As Integer = eventArgs.Button \ &H100000
    Dim Shift As Integer = System.Math.Abs(CInt((System.Windows.Forms.Control.ModifierKeys And System.Windows.Forms.Keys.Shift) = System.Windows.Forms.Keys.Shift))
    Dim X As Single = eventArgs.X
    Dim Y As Single = eventArgs.Y
    If IsNumeric(eventSender.Tag) = False Then Exit Sub
    Dim I2 As Integer = eventSender.Tag
    If Button <> 2 Then Exit Sub
    ' The popup is given the clicked lesson and the current page before it opens.
    popupDEF1.popLINDEX = I2
    popupDEF1.gcurPoint = CurPoint
#Disable Warning BC42016 ' 暗黙的な変換 'Double' から 'Integer' への変換です。
    Call mdi2020.Instance.PopupLesson.Show(eventSender, X, Y)
#Enable Warning BC42016 ' 暗黙的な変換 'Double' から 'Integer' への変換です。
  End Sub

  ''' <summary>
  ''' Draws into the tile's Image through Graphics.FromImage rather than painting in an event: first
  ''' the name, then either the slot grid or the option summary.
  ''' </summary>
  Sub Picture1_Paint(ByVal eventSender As System.Object)
    Dim I As Integer
    Dim HOPT As Integer
    Dim XXX, YYY As Single
    Dim Ucol As Integer
    Dim KNST As Integer
    Dim XXL, YYL As Integer
    Dim XstX, YstY As Single
    Dim JIGEN, J1NS, J1DS, J1GUSUU As Integer

    Dim drawWID As Single = 2

    If IsNumeric(eventSender.Tag) = False Then Exit Sub
    I = eventSender.Tag
    ' Tags beyond the current lesson count are ignored.
    If I > gintLesson Then Exit Sub
    On Error Resume Next
    If Picture1(I).Visible = False Or fonSZ = 0 Then Exit Sub
    ClsP(Picture1(I))
    Dim g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(Picture1(I).Image)
    g.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
    If gintLColorFlg > 0 Then
      Picture1(I).ForeColor = ColorTranslator.FromOle(Lesson(I).lngColor)
    Else
      Picture1(I).ForeColor = Color.Black
    End If
    Picture1(I).Font = CFontSize(Picture1(I).Font, fonSZ)
    XstX = 1
    YstY = 0

    ' The font shrinks when the name has at least gintDay characters and its estimated width
    ' (length x fonSZ x 1.433) exceeds the tile. Example: 10 characters at 4.56 give 65 > 43
    ' pixels, so the size becomes 43 / 10 / 1.433 = 3.0.
    If Trim(CStr(Lesson(I).strName)).Length >= gintDay AndAlso _
                    Trim(CStr(Lesson(I).strName)).Length * fonSZ * 1.433 > _
                      Picture1(I).ClientRectangle.Width Then
      Picture1(I).Font = CFontSize(Picture1(I).Font, Picture1(I).ClientRectangle.Width / Trim(CStr(Lesson(I).strName)).Length / 1.433F)
    End If
    GRPDrawstring(Trim(CStr(Lesson(I).strName)), g, Picture1(I).Font, Picture1(I).ForeColor, XstX, YstY)

    ' Grid mode has one column per day and one row per hour, starting below the name band of
    ' height fonSZW.
    If MojFLGL = 0 Then
      For XXL = 1 To gintDay
        XXX = pXX * (XXL - 1) + pXX * 0.1
        For YYL = 1 To gintHour
          YYY = pYY * (YYL - 1) + fonSZW
          'もしマスクされていたら理由別に配色を変える

          HOPT = Lesson(I).iOPT.iNM(XXL, YYL)
          ' The fill index starts from the lesson's own option code. It is then replaced according
          ' to the first placed class's intHOPT when that falls in the ranges listed; values 0 to
          ' 9 keep the option code. The result picks the ClsO fill.
          Select Case HOPT
            Case 90 To 91
              HOPT = 41 '自由　
            Case 99
              HOPT = 49
          End Select

          Select Case InLesson2020(I).DDHH(XXL)(YYL).IntNKJH_AR(1).intHOPT
            'INT_HOPT_SP_NOP = 0          '特別な指定の無い授業
            Case 0 To 3
            Case 4 To 9
            Case 10
              HOPT = 2
            Case 11 To 13
              HOPT = 58  '連休中
            Case 20
              HOPT = 6
            Case 21 To 23
              HOPT = 62  '集中中
            Case 30
              HOPT = 3
            Case 31 To 33
              HOPT = 59   '大塊中
            Case 40
              HOPT = 4
            Case 41 To 43
              HOPT = 60   '休中
            Case 90 To 91
              HOPT = 33
            Case 99
              HOPT = 49

          End Select
          Call PRcaMaker(ClsO(HOPT), g, XXX, YYY, pX, pY)
          ' A red box is drawn over slots in the global mask, but only when its (0, 0) entry is
          ' non-zero.
          If gintMASK.iNM(0, 0) <> 0 And gintMASK.iNM(XXL, YYL) > 0 Then
            Call POLNMaker(g, XXX, YYY, XXX + pX, YYY + pY, RGB(255, 0, 0), drawWID)
          End If

          If fTeachMASKCheck(InLesson2020(I).DDHH(XXL)(YYL).IntNKJH_AR(1).intNum,
                             InLesson2020(I).DDHH(XXL)(YYL).IntNKJH_AR(1).intHOPT,
                             InLesson2020(I).DDHH(XXL)(YYL).IntNKJH_AR(1).intKnum) <> 0 Then
            Call POLNMaker(g, XXX, YYY, XXX + pX - 1, YYY + pY, RGB(255, 0, 0), drawWID)
          End If
          If fClassMASKCheck(InLesson2020(I).DDHH(XXL)(YYL).IntNKJH_AR(1).intNum,
                             InLesson2020(I).DDHH(XXL)(YYL).IntNKJH_AR(1).intHOPT,
                             InLesson2020(I).DDHH(XXL)(YYL).IntNKJH_AR(1).intKnum) <> 0 Then
            Call POLNMaker(g, XXX, YYY + pY / 2, XXX + pX - 1, YYY + pY / 2, RGB(255, 0, 0), drawWID)
          End If
          ' The condition uses Or, not OrElse, so fLessonMASKCheck runs even when the lesson-wide
          ' mask already applies. It draws the same mid-line as the class mask.
          If (gintLessonMASK > 0 And Lesson(I).optMASK > 0) Or
                      fLessonMASKCheck(InLesson2020(I).DDHH(XXL)(YYL).IntNKJH_AR(1).intNum,
                         InLesson2020(I).DDHH(XXL)(YYL).IntNKJH_AR(1).intHOPT,
                         InLesson2020(I).DDHH(XXL)(YYL).IntNKJH_AR(1).intKnum) Then
            Call POLNMaker(g, XXX, YYY + pY / 2, XXX + pX - 1, YYY + pY / 2, RGB(255, 0, 0), drawWID)
          End If

          If RyakFLGL = 1 Then
            ' KNST 0 means no class was found for the slot, and nothing is drawn.
            KNST = intCCgetin(InLesson2020(I).DDHH(XXL)(YYL).IntNKJH_AR(1).intNum,
                  InLesson2020(I).DDHH(XXL)(YYL).IntNKJH_AR(1).intHOPT,
                  InLesson2020(I).DDHH(XXL)(YYL).IntNKJH_AR(1).intJnum, InLesson2020(I).DDHH(XXL)(YYL).IntNKJH_AR(1).intKnum, 3, I)
            If KNST <> 0 Then
              If gintCColorFlg > 0 Then
                Picture1(I).ForeColor = ColorTranslator.FromOle(Class_Renamed(KNST).lngColor)
              Else
                Picture1(I).ForeColor = Color.Black
              End If
              Picture1(I).Font = CFontSize(Picture1(I).Font, fonSZ * 0.8)

              XstX = XXX - pXX * 0.12F
              YstY = YYY - pYY * 0.01
              GRPDrawstring(Trim(Class_Renamed(KNST).strName2), g, Picture1(I).Font, Picture1(I).ForeColor, XstX, YstY)


            End If
          End If


        Next YYL
      Next XXL
    Else
      ' Text mode lays every line at a fixed multiple of fonSZ below the name, with its own font
      ' scale.
      Picture1(I).Font = CFontSize(Picture1(I).Font, fonSZ * 0.66)
      XstX = 1
      YstY = fonSZ * 1.333F
      GRPDrawstring(Trim(CStr(Lesson(I).strName1)), g, Picture1(I).Font, Picture1(I).ForeColor, XstX, YstY)
      XstX = fonSZ * 3.766F
      YstY = fonSZ * 1.333F
      GRPDrawstring(Trim(CStr(Lesson(I).strName2)), g, Picture1(I).Font, Picture1(I).ForeColor, XstX, YstY)


      Picture1(I).Font = CFontSize(Picture1(I).Font, fonSZ / 2)
      XstX = 1
      YstY = fonSZ * 2.6F
      GRPDrawstring("教室：", g, Picture1(I).Font, Picture1(I).ForeColor, XstX, YstY)

      Picture1(I).Font = CFontSize(Picture1(I).Font, fonSZ * 0.7)
      XstX = fonSZ * 1.6F
      YstY = fonSZ * 2.4F
      ' An out-of-range room prints 普通教室 and also writes 0 back to the lesson, so drawing
      ' normalises the room index.
      If (Lesson(I).intRoom = 0 Or Lesson(I).intRoom > gintRoom) Then
        GRPDrawstring("普通教室", g, Picture1(I).Font, Picture1(I).ForeColor, XstX, YstY)
        Lesson(I).intRoom = 0
      Else
        If gintRColorFlg > 0 Then
          Picture1(I).ForeColor = ColorTranslator.FromOle(Room(Lesson(I).intRoom).lngColor)
        Else
          Picture1(I).ForeColor = Color.Black
        End If
        GRPDrawstring(Trim(CStr(Room(Lesson(I).intRoom).strName)), g, Picture1(I).Font, Picture1(I).ForeColor, XstX, YstY)
      End If
      If gintLColorFlg > 0 Then
        Picture1(I).ForeColor = ColorTranslator.FromOle(Lesson(I).lngColor)
      Else
        Picture1(I).ForeColor = Color.Black
      End If
      XstX = 1
      YstY = fonSZ * 3.466F
      GRPDrawstring(Trim(CStr(Lesson(I).strZoku2)), g, Picture1(I).Font, Picture1(I).ForeColor, XstX, YstY)

      Picture1(I).Font = CFontSize(Picture1(I).Font, fonSZ * 0.7)
      XstX = 1
      YstY = fonSZ * 4.6F
      If Lesson(I).intNOCount = 1 Then
        GRPDrawstring("ＮＣ", g, Picture1(I).Font, Picture1(I).ForeColor, XstX, YstY)
      End If

      If Lesson(I).int2DayRun = 1 Then
        XstX = fonSZ * 2
        YstY = fonSZ * 4.6F
        GRPDrawstring("連続不可", g, Picture1(I).Font, Picture1(I).ForeColor, XstX, YstY)
      End If

      If Lesson(I).int2DayOnly2 = 1 Then
        XstX = fonSZ
        YstY = fonSZ * 5.666F
        GRPDrawstring("２単位のみ", g, Picture1(I).Font, Picture1(I).ForeColor, XstX, YstY)
      End If

      If Lesson(I).int2DayWKEND = 1 Then
        XstX = 1
        YstY = fonSZ * 6.733F
        GRPDrawstring("週末週先頭可", g, Picture1(I).Font, Picture1(I).ForeColor, XstX, YstY)
      End If

      If Lesson(I).intCareAFTN = 1 Then
        XstX = 1
        YstY = fonSZ * 7.733F
        GRPDrawstring("全午後不可", g, Picture1(I).Font, Picture1(I).ForeColor, XstX, YstY)
      End If

      If Lesson(I).int2NoAFTN = 1 Then
        XstX = fonSZ
        YstY = fonSZ * 8.666
        GRPDrawstring("２単位のみ", g, Picture1(I).Font, Picture1(I).ForeColor, XstX, YstY)
      End If

      If Lesson(I).int2PDay = 1 Then
        XstX = 1
        YstY = fonSZ * 9.666
        ' Values above 1 print as full-width digits through the Japanese locale 1041. Example: 3
        ' gives ３時限可.
        If Lesson(I).int2PDState > 1 Then
          GRPDrawstring(StrConv(Lesson(I).int2PDState.ToString, VbStrConv.Wide, 1041) + "時限可", g, Picture1(I).Font, Picture1(I).ForeColor, XstX, YstY)
        Else
          GRPDrawstring("何時限でも可", g, Picture1(I).Font, Picture1(I).ForeColor, XstX, YstY)
        End If
      End If

      If Lesson(I).int2PDEach = 1 Then
        XstX = fonSZ
        YstY = fonSZ * 10.666F
        GRPDrawstring("各日１単位", g, Picture1(I).Font, Picture1(I).ForeColor, XstX, YstY)
      End If
      Picture1(I).Font = CFontSize(Picture1(I).Font, fonSZ)
      If gintLColorFlg > 0 Then
        Picture1(I).ForeColor = ColorTranslator.FromOle(Lesson(I).lngColor)
      Else
        Picture1(I).ForeColor = Color.Black
      End If

      '置き場所を決める
      Picture1(I).Font = CFontSize(Picture1(I).Font, fonSZ / 2)
      XstX = 1
      YstY = fonSZ * 12.166F
      GRPDrawstring("授業 ", g, Picture1(I).Font, Picture1(I).ForeColor, XstX, YstY)

      '置き場所を決める
      Picture1(I).Font = CFontSize(Picture1(I).Font, fonSZ)
      XstX = fonSZ * 1.666F
      YstY = fonSZ * 11.466F
      ' The sign of fLJcheck's result sets the hour count's colour. OLE colours are BGR, so &HFF
      ' is red for positive and &HFF0000 blue for negative; zero keeps the current colour.
      Ucol = fLJcheck(I, J1NS, J1DS, JIGEN, J1GUSUU)
      If Ucol > 0 Then
        Picture1(I).ForeColor = ColorTranslator.FromOle(&HFF&)
      ElseIf Ucol < 0 Then
        Picture1(I).ForeColor = ColorTranslator.FromOle(&HFF0000)
      End If
      GRPDrawstring(CStr(JIGEN) & " h", g, Picture1(I).Font, Picture1(I).ForeColor, XstX, YstY)

      ' &H80000012 is an OLE system-colour reference, which FromOle resolves to a system colour.
      Picture1(I).ForeColor = ColorTranslator.FromOle(&H80000012)
    End If
    ' The Graphics built on the tile image is disposed at the end of every full draw.
    g.Dispose()
  End Sub

  Private Sub frmLessonA_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
    ' Repaints once the form is visible, so the layout uses the final window size.
    frmLessonA_Paint(Me)
  End Sub

  Private Sub frmLessonA_Deactivate(sender As Object, e As EventArgs) Handles MyBase.Deactivate
    Me.ActiveControl = Nothing
  End Sub

End Class
