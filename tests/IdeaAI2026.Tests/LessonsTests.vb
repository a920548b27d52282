Option Strict Off
Option Explicit On

Imports System.Reflection
Imports IdeaAI2026.Define

''' <summary>
''' The joined events of frmRoomS, frmTenall2 and frmTenav2, and the lesson jobs of the
''' 授業 menus (lessons grid, electives, checks, deleting, changing pieces, special operations).
''' Everything runs behind the licence check on TestTimetable.Make(), without showing mdi2020, except the
''' tests at the end of the class (paste and copy, real keys and clicks), which open the timetable in the shown main window (OpenedTimetable).
''' </summary>
<Collection("IdeaAI2026 UI")>
Public Class LessonsTests
    Implements IDisposable

    ''' <summary>
    ''' After a test in the shown main window: its windows and the main window hidden again, as the other tests expect it.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dim m As mdi2020 = mdi2020.Instance
        If Not m.Visible Then Exit Sub
        For Each x As Form In Application.OpenForms.Cast(Of Form).Where(Function(w) w.Visible).ToArray() : x.Visible = False : Next
    End Sub

    Private Shared Sub Make()
        TestTimetable.Make()
        gintDAME = 0 : gintItteFLG = 0
        gstrNEN(1) = "1年" : gstrNEN(2) = "2年"
        ItteModosi.gintItteFLG = 0 : ItteModosi.sItteCLEAR()             ' a fresh undo history (sItteCLEAR clears only while the flag is 0)
        ItteModosi.gintItteFLG = 1
        LoadMarks()
    End Sub

    ''' <summary>
    ''' The main window shown (MainShown) with TestTimetable.Make()'s timetable written to a file and opened
    ''' through ファイル > 開く, its file dialog answered as a user would.
    ''' </summary>
    Friend Shared Sub OpenedTimetable()
        Dim m As mdi2020 = MainShown()
        Make()
        Dim fn As String = IO.Path.ChangeExtension(IO.Path.GetTempFileName(), ".idex")
        Assert.Equal(0, FileInOut2.funPutIdexFile(fn))
        gintUpdateFlg = 0 : prin.GBolTextFile = True                     ' nothing to save; Open asks for the file (its default)
        m.MainMenu1.Enabled = True : gintModeFLG = 0 : subMenuSET()       ' the menus as the start leaves them (a run before may have left them off)
        For Each x As Form In Application.OpenForms.Cast(Of Form).Where(Function(w) w IsNot m AndAlso w.Visible).ToArray()
            x.Visible = False                                             ' windows other tests left, shown with the main window: Open's closing would disable them, and Mono closes no disabled window
        Next
        Answered(Sub() m.menuOpen.PerformClick(), file:=fn, reply:=DialogResult.OK)   ' Mono's file dialog answered with fn; the guides get OK
        Assert.EndsWith(IO.Path.GetFileName(fn), m.Text)
        ItteModosi.gintItteFLG = 1
    End Sub

    ''' <summary>
    ''' Drives the dialogs a code path opens (ShowDialog, MessageBox, InputBox): each tick hands every open
    ''' form to the steps in turn; a step returns True when it has dealt with the form and is then dropped.
    ''' Message boxes no step takes are answered with the given button.
    ''' </summary>
    Private Class Driver
        Inherits FormWatch
        Public ReadOnly Steps As New List(Of Func(Of Form, Boolean))
        Public Boxes As Integer
        Public Failure As Exception                                      ' the first exception a step threw (its dialog is then closed); Dispose throws it
        Private ReadOnly button As DialogResult
        Public Sub New(ByVal answer As DialogResult, ParamArray steps() As Func(Of Form, Boolean))
            MyBase.New(150)
            button = answer
            Me.Steps.AddRange(steps)
        End Sub
        Protected Overrides Sub Answer(ByVal fm As Form)
            If Not fm.Visible Then Exit Sub
            Dim st As Func(Of Form, Boolean) = Nothing
            Try
                st = Steps.FirstOrDefault(Function(x) x(fm))
            Catch ex As Exception
                If Failure Is Nothing Then Failure = ex
                fm.Close()
            End Try
            If st IsNot Nothing Then Steps.Remove(st) : Exit Sub
            If IsMessageBox(fm) Then
                Boxes += 1
                Dim b As Button = AllControls(fm).OfType(Of Button).FirstOrDefault(Function(x) x.DialogResult = button OrElse x.Text = button.ToString())
                If b IsNot Nothing Then b.PerformClick() Else fm.Close()
            End If
        End Sub
        ''' <summary>A step answering an input box (a form with one text box and an OK button) with the text.</summary>
        Public Shared Function Input(ByVal text As String) As Func(Of Form, Boolean)
            Return Function(fm)
                       If fm.GetType().Assembly Is GetType(mdi2020).Assembly Then Return False
                       Dim tb = AllControls(fm).OfType(Of TextBox).ToList()
                       Dim ok = AllControls(fm).OfType(Of Button).FirstOrDefault(Function(b) b.DialogResult = DialogResult.OK OrElse b.Text = "OK")
                       If tb.Count <> 1 OrElse ok Is Nothing Then Return False
                       tb(0).Text = text
                       ok.PerformClick()
                       Return True
                   End Function
        End Function
        Public Overrides Sub Dispose()
            MyBase.Dispose()
            If Failure IsNot Nothing Then Throw New Exception("a dialog step failed", Failure)
        End Sub
    End Class

    Private Shared Sub Raise(ByVal c As Control, ByVal onName As String, ByVal e As EventArgs)
        GetType(Control).GetMethod(onName, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(c, New Object() {e})
    End Sub

    Private Shared Function OpenClassWindow(ByVal lbl As String) As Form
        Return mdi2020.Instance.MdiChildren.OfType(Of frmClassS).FirstOrDefault(Function(x) x.Name = "frmClassS" AndAlso x.lblClass.Text = lbl)
    End Function

    Private Shared Sub CloseClassWindows()
        For Each x As Form In mdi2020.Instance.MdiChildren.Where(Function(f) f.Name = "frmClassS").ToArray()
            x.Close()
        Next
    End Sub

    ' ---------------- joined events ----------------

    <Fact>
    Public Sub RoomDetail_Command2_SwitchesToRepairModeAndStoresIt()
        Make()
        gintRNO = 2 : MESfrmRoomS = 1                                     ' 1: the guide (frmAutoReport) was shown already
        Dim f As frmRoomS = NewChild(Of frmRoomS)()
        Room(2).iLock = 0
        f.Command2.PerformClick()                                         ' 手直しへ
        Assert.Equal(1, Room(2).iLock)
        Assert.Equal("設定へ", f.Command2.Text)
        f.Command2.PerformClick()                                         ' 設定へ
        Assert.Equal(0, Room(2).iLock)
        f.Close()
    End Sub

    <Fact>
    Public Sub ListView_Pic2DoubleClick_OpensTheShownClass()
        Make()
        CloseClassWindows()
        Dim f As frmTenall2 = Bare(Of frmTenall2)()
        f._Option1_0.Checked = True                                      ' 先生の一覧: Pic2 shows a class
        SetF(f, "Pic2ID", 2)
        Raise(f.Pic2, "OnDoubleClick", EventArgs.Empty)
        Assert.NotNull(OpenClassWindow("2"))
        CloseClassWindows()
    End Sub

    <Fact>
    Public Sub SubList_Pic1DoubleClickOnTheHeaderColumn_OpensThatRowsClass()
        Make()
        CloseClassWindows()
        Dim f As frmTenav2 = Bare(Of frmTenav2)()
        f._Option1_1.Checked = True                                      ' クラスの一覧
        f.Xdiff = 40 : f.Ydiff = 20 : f.Ystart = 1 : f.Xstart = 1
        Raise(f.Pic1, "OnMouseDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, 5, 65, 0))  ' column 0, row 3
        Assert.NotNull(OpenClassWindow("3"))
        CloseClassWindows()
    End Sub

    ' ---------------- deleting lessons (each takes its undo snapshot first) ----------------

    Private Shared Sub Undo()
        mdi2020.Instance.menuItteModosi_Click(Nothing, EventArgs.Empty)
    End Sub

    <Fact>
    Public Sub DeleteRemainingPieces_KeepsThePlacedPiece_UndoGivesTheRestBack()
        Make()
        Dim m As mdi2020 = mdi2020.Instance
        Using New Driver(DialogResult.Yes)
            m.menuJugyoDelNokori_Click(Nothing, EventArgs.Empty)
        End Using
        Assert.Equal(1, JUGYO(1).numMAX)                                  ' the piece on Mon 1 stays
        Assert.Equal(1, CInt(JUGYO(1).intDnum(1)))
        Assert.Equal(0, JUGYO(2).numMAX)
        Assert.Equal(0, Sentaku(1).numMAX)
        Undo()
        Assert.Equal(3, JUGYO(2).numMAX)
        Assert.Equal(2, Sentaku(1).numMAX)
    End Sub

    <Fact>
    Public Sub DeleteAll_NormalOnly_ElectivesOnly_EachUndoable()
        Make()
        Dim m As mdi2020 = mdi2020.Instance
        Using New Driver(DialogResult.Yes)
            m.menuJugyoDel_Click(Nothing, EventArgs.Empty)
            Assert.Equal(0, gintJyugyo) : Assert.Equal(0, gintSJyugyo)
            Undo()
            Assert.Equal(12, gintJyugyo) : Assert.Equal(1, gintSJyugyo)
            m.menuJugyoDelJ_Click(Nothing, EventArgs.Empty)
            Assert.Equal(0, gintJyugyo) : Assert.Equal(1, gintSJyugyo)
            Undo()
            Assert.Equal(12, gintJyugyo)
            m.menuJugyoDelS_Click(Nothing, EventArgs.Empty)
            Assert.Equal(12, gintJyugyo) : Assert.Equal(0, gintSJyugyo)
            Undo()
            Assert.Equal(1, gintSJyugyo)
            Assert.Equal("S1", Trim(Sentaku(1).strName))
        End Using
    End Sub

    <Fact>
    Public Sub DeleteByGrade_RemovesTheGradesLessonsAndElectives()
        Make()
        Dim f As frmJSNenDSEL = frmJSNenDSEL.Instance
        f.Show()
        Assert.True(f.chkSenPrn1(2).Enabled)                              ' 2年 has lessons (class C3)
        f.chkSenPrn1(2).CheckState = CheckState.Checked
        f._comSenPrn1_0.PerformClick()                                    ' 削除実行
        Assert.Equal(8, gintJyugyo)
        Assert.True(Enumerable.Range(1, 8).All(Function(j) JUGYO(j).CRLT(0).intC <> 3 AndAlso JUGYO(j).intNum = j))
        Assert.Equal(0, gintSJyugyo)                                      ' S1 had only class C3
        Undo()
        Assert.Equal(12, gintJyugyo)
        Assert.Equal(1, gintSJyugyo)

        ' Opened as its menu opens it: キャンセル answered No (「授業の削除を終わりますか」) keeps the dialog, and one close then ends it
        Dim m As mdi2020 = MainShown()
        Make()
        Dim shownAfterNo As Boolean = False, closesMore As Integer = 0
        Using d As New Driver(DialogResult.No)
            d.Steps.Add(Function(fm)
                            If Not TypeOf fm Is frmJSNenDSEL Then Return False
                            fm.BeginInvoke(New MethodInvoker(AddressOf DirectCast(fm, frmJSNenDSEL)._comSenPrn1_1.PerformClick))   ' キャンセル
                            Return True
                        End Function)
            d.Steps.Add(Function(fm)
                            If Not TypeOf fm Is frmJSNenDSEL OrElse d.Boxes = 0 OrElse Not fm.Enabled Then Return False   ' (the question closed)
                            shownAfterNo = True : fm.Close()
                            Return True
                        End Function)
            d.Steps.Add(Function(fm)
                            If Not TypeOf fm Is frmJSNenDSEL OrElse Not shownAfterNo Then Return False
                            closesMore += 1 : fm.Close()
                            Return True
                        End Function)
            m.menuJugyoDel2.PerformClick()                                 ' 授業を削除する学年の選択
            Assert.Equal(1, d.Boxes)
        End Using
        Assert.True(shownAfterNo)
        Assert.Equal(0, closesMore)
        Assert.Equal(12, gintJyugyo)

        ' No class carries a grade name: the message, then the dialog closes and the main window goes on
        gstrNEN(1) = "" : gstrNEN(2) = ""
        Dim errors As New List(Of Exception)
        Dim onError As Threading.ThreadExceptionEventHandler = Sub(s, e) errors.Add(e.Exception)
        AddHandler Application.ThreadException, onError
        Try
            Using d As New Driver(DialogResult.OK)
                m.menuJugyoDel2.PerformClick()
                Assert.Equal(1, d.Boxes)
            End Using
        Finally
            RemoveHandler Application.ThreadException, onError
        End Try
        Assert.Empty(errors)
        Assert.True(m.Enabled)
        Assert.Equal(12, gintJyugyo)
    End Sub

    <Fact>
    Public Sub DeleteByDayAndPeriod_RemovesThePieceOnTheMarkedSlot()
        Make()
        Dim f As frmJDHDel = frmJDHDel.Instance
        f.Show()
        Dim xo As Single = CSng(GetF(f, "XOsize"))
        Dim yo As Single = CSng(GetF(f, "YOsize"))
        Raise(f.Picture1, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, CInt(xo / 2), CInt(yo / 2), 0))   ' Mon 1
        Dim k1 = Enumerable.Range(1, JUGYO(1).numMAX).First(Function(k) JUGYO(1).intDnum(k) = 1 AndAlso JUGYO(1).intHnum(k) = 1)
        JUGYO(1).CRLT(0).jFlg = New String("　"c, 33).ToCharArray() : JUGYO(1).CRLT(0).jFlg(k1) = "○"c   ' the next piece's flag (position k1 + 1)
        f.Command4.PerformClick()
        Assert.Equal(2, JUGYO(1).numMAX)
        Assert.Equal(33, JUGYO(1).CRLT(0).jFlg.Length)                  ' the flags follow their pieces down
        Assert.Equal("○"c, JUGYO(1).CRLT(0).jFlg(k1 - 1))
        Assert.Equal(0, CInt(JUGYO(1).intDnum(1)))
        Assert.Equal(3, JUGYO(2).numMAX)
        Undo()
        Assert.Equal(3, JUGYO(1).numMAX)
        Assert.Equal(1, CInt(JUGYO(1).intDnum(1)))
        f.Close()
    End Sub

    ' ---------------- changing pieces ----------------

    <Fact>
    Public Sub AllTeachersUnset_ClearsEveryTeacherField_AndUnplacesThePieces()
        Make()
        Using New Driver(DialogResult.OK)
            mdi2020.Instance.menuJugyoTTDel_Click(Nothing, EventArgs.Empty)
        End Using
        Assert.True(Enumerable.Range(1, gintJyugyo).All(Function(j) JUGYO(j).CRLT(0).intT = 0))
        Assert.Equal(0, Sentaku(1).CRLT(1).intT)
        Assert.Equal(0, Sentaku(1).CRLT(2).intT)
        Assert.Equal(0, CInt(JUGYO(1).intDnum(1)))                        ' the fixed piece became a remaining one
        Assert.Equal(10, CInt(JUGYO(1).intNKJH(1).intHOPT))
        Undo()
        Assert.Equal(1, JUGYO(1).CRLT(0).intT)
        Assert.Equal(2, Sentaku(1).CRLT(2).intT)
    End Sub

    ''' <summary>Taking class C3 out of three electives: S1 (C3 only) goes, S2 keeps its C2 row, S3 (C1, C2) stays as it was.</summary>
    <Fact>
    Public Sub SentakuEditAt_TakesTheClassOutOfEveryElective()
        Make()
        gintSJyugyo = 3 : ReDim Preserve Sentaku(gintSJyugyo + 1) : Sentaku(4).Initialize()
        Sentaku(2) = Sentaku(1).Clones : Sentaku(2).strName = "S2" : Sentaku(2).CRLT(2).intC = 2
        Sentaku(3) = Sentaku(1).Clones : Sentaku(3).strName = "S3" : Sentaku(3).CRLT(1).intC = 1 : Sentaku(3).CRLT(2).intC = 2
        Dim c As New tblCRLT(True) : c.intC = 3
        MainAndSub.SentakuEditAt(c)
        Assert.Equal(2, gintSJyugyo)
        Assert.Equal("S2", Sentaku(1).strName)
        Assert.Equal(1, Sentaku(1).intCRLTMAX)
        Assert.Equal(2, Sentaku(1).CRLT(1).intC)
        Assert.Equal("S3", Sentaku(2).strName)
        Assert.Equal(2, Sentaku(2).intCRLTMAX)
    End Sub

    <Fact>
    Public Sub HoursOfASubject_ForTheCheckedClass_ChangesOnlyThatLesson()
        Make()
        Dim f As frmJTLessonSEL = frmJTLessonSEL.Instance
        f.Show()
        f.ListPick.SetItemChecked(1, True)                                ' L2
        f.NumTani.Value = 5
        Using New Driver(DialogResult.Yes, Function(fm)
                                               Dim c = TryCast(fm, frmJTClassSEL)
                                               If c Is Nothing Then Return False
                                               c.chkSenPrn1(1).CheckState = CheckState.Checked   ' class C1
                                               c._comSenPrn1_0.PerformClick()                   ' 完了
                                               Return True
                                           End Function)
            f.ButtonOK.PerformClick()
        End Using
        Assert.Equal(5, JUGYO(2).numMAX)                                  ' C1 L2
        Assert.Equal(3, JUGYO(6).numMAX)                                  ' C2 L2 stays
        Assert.Equal(3, JUGYO(1).numMAX)
        Undo()
        Assert.Equal(3, JUGYO(2).numMAX)
    End Sub

    <Fact>
    Public Sub HoursOfAnElective_TheCheckedOneGetsTheEnteredCount()
        Make()
        Dim f As frmSTChoice = frmSTChoice.Instance
        Using New Driver(DialogResult.OK, Driver.Input("4"))
            f.Show()
            f.chkSenPrn3(1).CheckState = CheckState.Checked                ' asks for the new count
            f._comSenPrn3_0.PerformClick()                                 ' OK -> 確認 OK
        End Using
        Assert.Equal(4, Sentaku(1).numMAX)
        Assert.Equal("○○○○", New String(Sentaku(1).CRLT(2).jFlg).Substring(0, 4))
        Undo()
        Assert.Equal(2, Sentaku(1).numMAX)
    End Sub

    ' ---------------- lessons grid (frmJyugyo, popup5, unset check, lesson-ID table) ----------------

    ''' <summary>frmJyugyo as mdi2020's menu opens it (frmJyugyo.Instance), built without showing the main window.</summary>
    Private Shared Function LessonsGrid() As frmJyugyo
        MESfrmJyugyo = 1
        Return NewChild(Of frmJyugyo)(instance:=True)
    End Function

    ''' <summary>Selects rows r1..r2 of the grid and right-clicks on r2 (the grid's CellMouseUp sets the popup's rows).</summary>
    Private Shared Sub RightClickRows(ByVal f As frmJyugyo, ByVal r1 As Integer, ByVal r2 As Integer, Optional ByVal col As Integer = 1)
        f.grdJyu.ClearSelection()
        For r As Integer = r1 To r2 : f.grdJyu.Item(col, r).Selected = True : Next
        Invoke(f, "grdJyu_CellMouseUp", f.grdJyu, New DataGridViewCellMouseEventArgs(col, r2, 3, 3, New MouseEventArgs(MouseButtons.Right, 1, 3, 3, 0)))
        mdi2020.Instance.PopupJyugyo.Close()
    End Sub

    Private Shared Function Names(ByVal a As Integer, ByVal b As Integer) As String
        Return String.Join(",", Enumerable.Range(a, b - a + 1).Select(Function(j) Trim(JUGYO(j).strName)))
    End Function

    <Fact>
    Public Sub LessonsPopup_InsertCopyPasteDeleteCutAndInsertCut()
        Make()
        Dim m As mdi2020 = mdi2020.Instance
        Dim f As frmJyugyo = LessonsGrid()
        RightClickRows(f, 2, 3)
        m.popJCOPY_Click(Nothing, EventArgs.Empty)                        ' 行のコピー J2,J3
        m.popJNINS_Click(Nothing, EventArgs.Empty)                        ' 空白行の挿入
        Assert.Equal(14, gintJyugyo)
        Assert.Equal(",,J2,J3", Names(2, 5))
        m.popJPASTE_Click(Nothing, EventArgs.Empty)                       ' 貼り付け（上書き）
        Assert.Equal("J2,J3,J2,J3", Names(2, 5))
        Assert.Equal(2, JUGYO(2).CRLT(0).intL)
        m.popJDEL_Click(Nothing, EventArgs.Empty)                         ' 行の削除
        Assert.Equal(12, gintJyugyo)
        Assert.Equal("J1,J2,J3,J4", Names(1, 4))
        RightClickRows(f, 3, 4)
        m.popJCUT_Click(Nothing, EventArgs.Empty)                         ' 切り取り J3,J4
        Assert.Equal(10, gintJyugyo)
        Assert.Equal("J1,J2,J5", Names(1, 3))
        RightClickRows(f, 2, 2)
        m.popJCINS_Click(Nothing, EventArgs.Empty)                        ' 切り取った行の挿入
        Assert.Equal(12, gintJyugyo)
        Assert.Equal("J1,J3,J4,J2,J5", Names(1, 5))
        Undo()
        Assert.Equal(10, gintJyugyo)
        f.Close()
    End Sub

    <Fact>
    Public Sub LessonsPopup_PasteCanBeUndone()
        Make()
        Dim m As mdi2020 = mdi2020.Instance
        Dim f As frmJyugyo = LessonsGrid()
        RightClickRows(f, 1, 1)
        m.popJCOPY_Click(Nothing, EventArgs.Empty)
        RightClickRows(f, 5, 5)
        m.popJPASTE_Click(Nothing, EventArgs.Empty)
        Assert.Equal("J1", Trim(JUGYO(5).strName))
        Undo()
        Assert.Equal("J5", Trim(JUGYO(5).strName))
        f.Close()
    End Sub

    <Fact>
    Public Sub LessonsPopup_OpenDetail_OpensTheClassOfTheRow()
        Make()
        CloseClassWindows()
        Dim f As frmJyugyo = LessonsGrid()
        RightClickRows(f, 9, 9, 4)                                        ' column 4 = class, row 9 = class C3
        Invoke(mdi2020.Instance, "POPJYU_Show_SFrms_Click", Nothing, EventArgs.Empty)
        Assert.NotNull(OpenClassWindow("3"))
        CloseClassWindows()
        f.Close()
    End Sub

    <Fact>
    Public Sub LessonsGrid_UnsetCheck_ShowsTheFirstUnsetRow_ElseSaysNone()
        Make()
        Dim f As frmJyugyo = LessonsGrid()
        f.Height = 150                                                    ' a few rows on screen, so the grid can scroll
        Using d As New Driver(DialogResult.OK)
            f.grdJyu.ClearSelection() : f.grdJyu.Item(1, 2).Selected = True
            f.Command10.PerformClick()
            Assert.Equal(1, d.Boxes)                                      ' 未設定項目などのエラーは見つかりませんでした
            JUGYO(7).CRLT(0).intR = 0                                     ' room unset
            f.grdJyu.FirstDisplayedScrollingRowIndex = 0
            f.Command10.PerformClick()
            Assert.Equal(7, f.grdJyu.FirstDisplayedScrollingRowIndex)
            JUGYO(7).CRLT(0).intR = 4 : JUGYO(12).CRLT(0).intT = 0          ' now only the last lesson has an unset field
            f.grdJyu.ClearSelection() : f.grdJyu.FirstDisplayedScrollingRowIndex = 1
            f.Command10.PerformClick()                                    ' nothing selected: every lesson is checked
            Assert.Equal(12, f.grdJyu.FirstDisplayedScrollingRowIndex)
            Assert.Equal(1, d.Boxes)
        End Using
        f.Close()
    End Sub

    <Fact>
    Public Sub LessonIdTable_AddWriteClearAndReadBack()
        Make()
        prin.GBolTextFile = False                                         ' no file dialog: the program's scratch file
        Dim file As String = IO.Path.GetTempFileName()                    ' a scratch file of its own, as the program makes one
        IO.File.WriteAllText(file, "")
        SaveSetting("ideaAI2026T", "OPTION", "TEMPPATH", file)
        giJIDJS = 0 : giJIDJJ = 1 : MESfrmJID = 1                          ' 1: the guide (frmAutoReport) was shown already
        Dim f As frmJID = frmJID.Instance
        Using New Driver(DialogResult.Yes)
            f.Show()
            f._Option1_5.Checked = True                                    ' 対応表
            f.ComDel.PerformClick()
            f.Text1.Text = "国語" : f.Text2.Text = "KOKU" : f.ComTuika.PerformClick()
            f.Text1.Text = "数学" : f.Text2.Text = "SU" : f.ComTuika.PerformClick()
            Assert.Equal(2, gintAtoBMAX)
            f.ComPut.PerformClick()                                        ' 書き出し
            Assert.Equal({"国語=KOKU", "数学=SU"}, IO.File.ReadAllLines(file))
            f.ComDel.PerformClick()
            Assert.Equal(0, gintAtoBMAX)
            IO.File.WriteAllLines(file, {"国語=KOKU", "理科=社会=RS"})      ' 変更前が二つなら同じ変更後で二行に
            f.ComGet.PerformClick()                                        ' 読み込み
        End Using
        Assert.Equal(3, gintAtoBMAX)
        Assert.Equal("社会", gstrAtoB(3, 1)) : Assert.Equal("RS", gstrAtoB(3, 2))
        Assert.Equal(3, f.grdAtoB.RowCount - 1)
        sJIDLoad()                                                        ' it was saved in the settings too
        Assert.Equal("RS", gstrAtoB(2, 2))
        Dim dbl = Sub(row As Integer) Invoke(f, "grdAtoB_DblClick", f.grdAtoB, New DataGridViewCellMouseEventArgs(1, row, 5, 5, New MouseEventArgs(MouseButtons.Left, 2, 5, 5, 0)))
        dbl(0)                                                            ' the heading row: no entry goes
        Assert.Equal(3, gintAtoBMAX) : Assert.Equal("国語", gstrAtoB(1, 1))
        dbl(1)                                                            ' 国語=KOKU goes
        sJIDLoad()                                                        ' and stays gone in the settings
        Assert.Equal(2, gintAtoBMAX) : Assert.Equal("理科", gstrAtoB(1, 1))
        Using New Driver(DialogResult.Yes)
            IO.File.WriteAllLines(file, {"国語=KOKU", "", "理科=社会=物理=RS"})  ' a blank line; three keys with one value
            f.ComGet.PerformClick()
        End Using
        Assert.Equal(4, gintAtoBMAX)                                      ' the blank line gives no row
        Assert.Equal({"国語", "理科", "社会", "物理"}, {gstrAtoB(1, 1), gstrAtoB(2, 1), gstrAtoB(3, 1), gstrAtoB(4, 1)})
        Assert.Equal("RS", gstrAtoB(2, 2))
        f.Close()
    End Sub

    ''' <summary>The letter count of an elective's ID: a negative count gives the range message (no cast error).</summary>
    <Fact>
    Public Sub LessonIdLetters_ANegativeCountGivesTheRangeMessage()
        Make()
        giJIDJS = 1 : MESfrmJID = 1
        Dim f As frmJID = frmJID.Instance
        Try
            Using d As New Driver(DialogResult.OK)
                f.Show()
                f.TextLetter(0).Text = "-1"
                Assert.Equal(1, d.Boxes)
            End Using
        Finally
            giJIDJS = 0
            f._comSenPrn3_1.PerformClick()                                ' closes without setting the IDs
        End Try
    End Sub

    ' ---------------- checks ----------------

    <Fact>
    Public Sub ClassHoursTable_ShowsEachClassTotalAndItsLessonHours()
        Make()
        MESfrmClassJSA = 1
        Dim f As frmClassJSA = NewChild(Of frmClassJSA)(load:="frmClassJSA_Shown")
        Assert.Equal("C1", CStr(f.grdJyu.Item(0, 1).Value))
        Assert.Equal("L4", CStr(f.grdJyu.Item(5, 0).Value))
        Assert.Equal("11", CStr(f.grdJyu.Item(1, 1).Value))               ' 3+3+2+3
        Assert.Equal("3", CStr(f.grdJyu.Item(2, 1).Value))                ' C1 L1
        Assert.StartsWith("5 (3 +", CStr(f.grdJyu.Item(2, 3).Value))      ' C3 L1: 3 + elective S1 (2)
        Assert.Contains("S1", CStr(f.grdJyu.Item(2, 3).Value))
        f.Close()
    End Sub

    <Fact>
    Public Sub CheckWindows_OneTilePerClassRoomSubjectAndTeacher()
        Make()
        MESfrmClassJA = 1 : MESfrmRoomJA = 1 : MESfrmLessonJA = 1 : MESfrmTeachJA = 1
        Dim c = NewChild(Of frmClassJA)(), r = NewChild(Of frmRoomJA)(), l = NewChild(Of frmLessonJA)(), t = NewChild(Of frmTeachJA)()
        Invoke(l, "frmLessonJA_Shown", l, EventArgs.Empty)                 ' Shown: frmLessonJA lays its tiles out there
        For Each x In New Object() {c, r, l, t}
            Dim pics() As PictureBox = CType(GetF(x, "Picture1"), PictureBox())
            Dim n As Integer = If(x Is c, gintClass, If(x Is r, gintRoom, If(x Is l, gintLesson, gintTeach)))
            Assert.Equal(n, pics.Length - 1)
            Assert.True(pics.Skip(1).All(Function(p) p.Visible AndAlso p.Image IsNot Nothing), x.GetType().Name)
        Next
        For Each x As Form In New Form() {c, r, l, t} : x.Close() : Next
    End Sub

    ''' <summary>
    ''' The class's lesson details (frmClassJS, as frmClassJA's double-click opens it) for C3: Esc in the room
    ''' editor of the elective row S1-2 keeps its room, and the hours editor opened on a lesson of 0 hours after
    ''' another lesson's, left untouched, keeps the 0 hours.
    ''' </summary>
    <Fact>
    Public Sub ClassLessonsDetail_EscAndAnUntouchedEditorKeepTheRowsValues()
        Make()
        Dim sj = ElectivesWindow(), jg = LessonsGrid()                    ' a double-click on a row shows its elective or lesson there
        gintCNO = 3 : MESfrmClassJS = 1
        Dim f As frmClassJS = NewChild(Of frmClassJS)(load:="frmClassJS_Shown")
        Dim row = Function(col6 As String, col7 As String) Enumerable.Range(1, f.grdJyu.RowCount - 1).First(
                      Function(i) CStr(f.grdJyu.Item(6, i).Value) = col6 AndAlso CStr(f.grdJyu.Item(7, i).Value) = col7)
        f.grdJyu_DblClick(4, row("2", "1"))                               ' 教室 of S1-2 (R4)
        Invoke(f, "comboR_KeyPress", f.comboR, New KeyPressEventArgs(ChrW(27)))
        Assert.Equal(4, Sentaku(1).CRLT(2).intR)
        f.grdJyu_DblClick(5, row("11", ""))                               ' 単位数 of J11 (2 hours): set to 未設定
        f.ComboN.SelectedIndex = 0
        Invoke(f, "ComboN_Leave", f.ComboN, EventArgs.Empty)
        Assert.Equal(0, JUGYO(11).numMAX)
        f.grdJyu_DblClick(5, row("9", ""))                                ' J9 (3 hours), left as it is
        Invoke(f, "ComboN_Leave", f.ComboN, EventArgs.Empty)
        f.grdJyu_DblClick(5, row("11", ""))                               ' J11 again, left as it is
        Invoke(f, "ComboN_Leave", f.ComboN, EventArgs.Empty)
        Assert.Equal(3, JUGYO(9).numMAX) : Assert.Equal(0, JUGYO(11).numMAX)
        f.Close() : jg.Close() : sj.Close()
    End Sub

    ' ---------------- special operations ----------------

    Private Shared Function Pick(Of T As Form)(ByVal act As Action(Of T)) As Func(Of Form, Boolean)
        Return Function(fm)
                   If Not TypeOf fm Is T Then Return False
                   act(CType(fm, T))
                   Return True
               End Function
    End Function

    ''' <summary>A step answering frmSenCheck with only these rows checked (the dialog keeps the last checks).</summary>
    Private Shared Function SenCheck(ParamArray rows() As Integer) As Func(Of Form, Boolean)
        Return Pick(Of frmSenCheck)(Sub(d)
                                        For Each cb In d.chkSenPrn3.Skip(1) : cb.CheckState = CheckState.Unchecked : Next
                                        For Each r In rows : d.chkSenPrn3(r).CheckState = CheckState.Checked : Next
                                        d._comSenPrn3_0.PerformClick()
                                    End Sub)
    End Function

    <Fact>
    Public Sub NormalToElective_TheCheckedLessonsBecomeOneElective()
        Make()
        Using New Driver(DialogResult.OK, Pick(Of frmJyuSen)(Sub(d)
                                                                 For Each cb In d.chkSenPrn3.Skip(1) : cb.CheckState = CheckState.Unchecked : Next   ' (the dialog keeps the last checks)
                                                                 d.chkSenPrn3(3).CheckState = CheckState.Checked   ' C1 L3
                                                                 d.chkSenPrn3(7).CheckState = CheckState.Checked   ' C2 L3
                                                                 d.TextB_SentakuName.Text = "理科選択"
                                                                 d._comSenPrn3_0.PerformClick()
                                                             End Sub))
            Invoke(mdi2020.Instance, "MenuJSJconvertJtoS_Click", Nothing, EventArgs.Empty)
        End Using
        Assert.Equal(10, gintJyugyo)
        Assert.Equal(2, gintSJyugyo)
        With Sentaku(2)
            Assert.Equal("理科選択", Trim(.strName))
            Assert.Equal(2, .intCRLTMAX)
            Assert.Equal(2, .numMAX)
            Assert.Equal(1, .CRLT(1).intC) : Assert.Equal(2, .CRLT(2).intC)
            Assert.Equal(3, .CRLT(2).intL)
        End With
        Assert.True(Enumerable.Range(1, 10).All(Function(j) Not (JUGYO(j).CRLT(0).intL = 3 AndAlso JUGYO(j).CRLT(0).intC < 3)))
        Undo()
        Assert.Equal(12, gintJyugyo)
        Assert.Equal(1, gintSJyugyo)
    End Sub

    <Fact>
    Public Sub ElectiveToNormal_EachRowBecomesALesson()
        Make()
        Using New Driver(DialogResult.OK, SenCheck(1))
            Invoke(mdi2020.Instance, "MenuJSJconvertStoJ_Click", Nothing, EventArgs.Empty)
        End Using
        Assert.Equal(0, gintSJyugyo)
        Assert.Equal(14, gintJyugyo)
        Assert.Equal(3, JUGYO(13).CRLT(0).intC) : Assert.Equal(1, JUGYO(13).CRLT(0).intL) : Assert.Equal(1, JUGYO(13).CRLT(0).intT)
        Assert.Equal(2, JUGYO(14).CRLT(0).intL) : Assert.Equal(2, JUGYO(14).numMAX)
        Undo()
        Assert.Equal(1, gintSJyugyo)
        Assert.Equal(12, gintJyugyo)
    End Sub

    <Fact>
    Public Sub BlankElectives_TheEnteredNumberIsAdded()
        Make()
        Using New Driver(DialogResult.OK, Driver.Input("2"))
            Invoke(mdi2020.Instance, "menuJSJaddSJ_Click", Nothing, EventArgs.Empty)
        End Using
        Assert.Equal(3, gintSJyugyo)
        Assert.Equal("選択3", Trim(Sentaku(3).strName))
        Assert.Equal(1, Sentaku(3).numMAX)
        Undo()
        Assert.Equal(1, gintSJyugyo)
    End Sub

    ''' <summary>frmSJyugyo as its menu opens it (frmSJyugyo.Instance), built without showing the main window.</summary>
    Private Shared Function ElectivesWindow() As frmSJyugyo
        MESfrmSJyugyo = 1
        Return NewChild(Of frmSJyugyo)(instance:=True)
    End Function

    ''' <summary>A second elective S2 for class C1 (two rows), copied from S1 the way the loader leaves one.</summary>
    Private Shared Sub AddSecondElective()
        gintSJyugyo = 2
        ReDim Preserve Sentaku(3)
        Sentaku(2) = Sentaku(1).Clones : Sentaku(3) = New TblAllJYUGYO(True)
        Sentaku(2).intNum = 2 : Sentaku(2).strName = "S2"
        Sentaku(2).CRLT(1).intC = 1 : Sentaku(2).CRLT(2).intC = 1
        AI2020.AllSJ_PrepareAI()
        MainAndSub.sJSSETALL(True)
    End Sub

    ''' <summary>MenuJSJmergeSS with the electives window open: S2 (checked in frmSenCheck) into S1 (chosen in frmSSelect); returns the message boxes' count.</summary>
    Private Shared Function MergeS2IntoS1() As Integer
        ElectivesWindow()
        Using d As New Driver(DialogResult.OK,
                              Pick(Of frmSSelect)(Sub(x)
                                                      x.ListPick.SetItemChecked(0, True)   ' into S1
                                                      x.ButtonOK.PerformClick()
                                                  End Sub),
                              SenCheck(2))
            Invoke(mdi2020.Instance, "MenuJSJmergeSS_Click", Nothing, EventArgs.Empty)
            Return d.Boxes
        End Using
    End Function

    <Fact>
    Public Sub MergeElectives_TheCheckedOneJoinsTheChosenOne()
        Make()
        AddSecondElective()
        MergeS2IntoS1()
        Assert.Equal(1, gintSJyugyo)
        Assert.Equal(4, Sentaku(1).intCRLTMAX)
        Assert.Equal(1, Sentaku(1).CRLT(3).intC)
        Assert.Equal(3, Sentaku(1).CRLT(2).intC)
        Undo()
        Assert.Equal(2, gintSJyugyo)
        Assert.Equal(2, Sentaku(1).intCRLTMAX)
    End Sub

    <Fact>
    Public Sub MergeElectives_TheChosenOneTickedToo_IsKept()
        Make()
        AddSecondElective()
        ElectivesWindow()
        Using New Driver(DialogResult.OK,
                         Pick(Of frmSSelect)(Sub(x)
                                                 x.ListPick.SetItemChecked(0, True)   ' into S1
                                                 x.ButtonOK.PerformClick()
                                             End Sub),
                         SenCheck(1, 2))                                  ' S1 ticked as well as S2
            Invoke(mdi2020.Instance, "MenuJSJmergeSS_Click", Nothing, EventArgs.Empty)
        End Using
        Assert.Equal(1, gintSJyugyo)
        Assert.Equal(4, Sentaku(1).intCRLTMAX)
    End Sub

    <Fact>
    Public Sub MergeElectives_MoreThan50RowsIsRefused()
        Make()
        AddSecondElective()
        Sentaku(2).intCRLTMAX = 49                                        ' 2 + 49 rows
        Assert.Equal(1, MergeS2IntoS1())                                  ' 50行以内になるように
        Assert.Equal(2, gintSJyugyo)
        Assert.Equal(2, Sentaku(1).intCRLTMAX)
    End Sub

    ' ---------------- electives window (frmSJyugyo with popup6) ----------------

    <Fact>
    Public Sub ElectivesPopup_CopyInsertAndDeleteRows()
        Make()
        Dim m As mdi2020 = mdi2020.Instance
        Dim f As frmSJyugyo = ElectivesWindow()
        f.ComboS.SelectedIndex = 1                                        ' S1
        Sentaku(1).CRLT(2).jFlg(0) = "　"c                                ' row 2 takes part in period 2 only
        f.grdSJyu.ClearSelection() : f.grdSJyu(2, 3).Value = "T3" : f.grdSJyu(2, 3).Selected = True
        Invoke(f, "grdSJyu_Pasted")                                       ' a teacher pasted on the row below the last
        Assert.Equal(3, Sentaku(1).intCRLTMAX) : Assert.Equal(3, Sentaku(1).CRLT(3).intT)
        Assert.Equal("　○", New String(Sentaku(1).CRLT(2).jFlg, 0, 2))     ' row 2 keeps its marks
        Assert.Equal("○○", New String(Sentaku(1).CRLT(3).jFlg, 0, 2))
        Undo()
        Invoke(f, "grdSJyu_DblClick", 6, 3)                               ' a double-click on the row below the last
        Assert.Equal(3, Sentaku(1).intCRLTMAX)
        Assert.Equal("　○ ○○", New String(Sentaku(1).CRLT(2).jFlg, 0, 2) & " " & New String(Sentaku(1).CRLT(3).jFlg, 0, 2))   ' row 2 keeps its marks
        Undo()
        Dim rightClick = Sub(row As Integer)
                             f.grdSJyu.ClearSelection() : f.grdSJyu.Item(2, row).Selected = True
                             Invoke(f, "grdSJyu_CellMouseUp", f.grdSJyu, New DataGridViewCellMouseEventArgs(2, row, 3, 3, New MouseEventArgs(MouseButtons.Right, 1, 3, 3, 0)))
                             m.PopupSJyugyo.Close()
                         End Sub
        rightClick(2)                                                     ' row 2: L2/T2/R4
        Assert.Equal(2, popupDEF1.MultiJINDEXf)
        m.popSJCOPY_Click(Nothing, EventArgs.Empty)
        rightClick(1)
        m.popSJCINS_Click(Nothing, EventArgs.Empty)                       ' copied row goes in before row 1
        Assert.Equal(3, Sentaku(1).intCRLTMAX)
        Assert.Equal(2, Sentaku(1).CRLT(1).intL) : Assert.Equal(1, Sentaku(1).CRLT(2).intL)
        m.popSJDEL_Click(Nothing, EventArgs.Empty)                        ' and out again
        Assert.Equal(2, Sentaku(1).intCRLTMAX)
        Assert.Equal(1, Sentaku(1).CRLT(1).intL)
        Undo()
        Assert.Equal(3, Sentaku(1).intCRLTMAX)
        Sentaku(1).bolGroupEnabled = True : Sentaku(1).CRLT(1).intG = 1 : Sentaku(1).CRLT(2).intG = 2 : Sentaku(1).CRLT(2).intR = 0
        f.frmSJyugyo_Paint(f)                                             ' the group column shows
        For Each r In {1, 2}                                              ' the group box opened on row 1, then on row 2 (no room)
            f.grdSJyu.Focus() : f.grdSJyu.CurrentCell = f.grdSJyu(7, r)
            Invoke(f, "grdSJyu_DblClick", 7, r)
        Next
        Assert.Equal("2", f.TxtintG.Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub ElectivesOverview_CopyInsertDelete_AndDoubleClickOpensTheElective()
        Make()
        Dim m As mdi2020 = mdi2020.Instance
        Dim sj As frmSJyugyo = ElectivesWindow()
        Dim f As frmSentakuA = frmSentakuA.Instance
        f.Show()
        Invoke(f, "frmSentakuA_Load", f, EventArgs.Empty)                 ' (an MDI child of the hidden main window gets no Load of its own)
        Raise(f.Picture1(1), "OnMouseUp", New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0))
        m.PopupSentakuA.Close()
        Assert.Equal(1, popupDEF1.popSAINDEX)
        m.popSACOPY_Click(Nothing, EventArgs.Empty)
        m.popSAINS_Click(Nothing, EventArgs.Empty)                        ' the copy goes in before tile 1
        Assert.Equal(2, gintSJyugyo)
        Assert.Equal("S1", Trim(Sentaku(2).strName))
        Assert.Equal(2, Sentaku(1).intCRLTMAX)
        f.frmSentakuA_Paint(f) : MainAndSub.FrmTHREAD(sj)                 ' what sfrmPaintALL does for the child windows on screen
        Assert.Equal(2, f.Picture1.Length - 1)
        Raise(f.Picture1(2), "OnDoubleClick", EventArgs.Empty)
        Assert.Equal(2, sj.ComboS.SelectedIndex)
        m.popSADEL_Click(Nothing, EventArgs.Empty)
        Assert.Equal(1, gintSJyugyo)
        f.Close() : sj.Close()
    End Sub

    <Fact>
    Public Sub ElectiveTableInput_PastedRowsAreAddedAsANewElective()
        Make()
        Dim f As FrmSJyuAdd = FrmSJyuAdd.Instance
        f.Show()
        Invoke(f, "FrmSJyuAdd_Load", f, EventArgs.Empty)
        f.grdSJyu.RowCount = 4
        Dim rows = {New String() {"T1", "L1", "C1", "R1"}, New String() {"T2", "L2", "C2", "X9"}}   ' X9: no such room
        f.grdSJyu.ClearSelection()
        For r As Integer = 1 To 2
            For c As Integer = 2 To 5
                f.grdSJyu.Item(c, r).Value = rows(r - 1)(c - 2)
                f.grdSJyu.Item(c, r).Selected = True
            Next
        Next
        Using d As New Driver(DialogResult.Yes)
            Invoke(f, "grdSJyu_Pasted")
            Assert.Equal("", CStr(f.grdSJyu.Item(5, 2).Value))             ' the unknown room is cleared (and reported)
            f.CommandAdd.PerformClick()                                    ' 追加 (asks about the unset room, then says done)
        End Using
        Assert.Equal(2, gintSJyugyo)
        With Sentaku(2)
            Assert.Equal(2, .intCRLTMAX)
            Assert.Equal(1, .CRLT(1).intT) : Assert.Equal(1, .CRLT(1).intR)
            Assert.Equal(2, .CRLT(2).intC) : Assert.Equal(2, .CRLT(2).intL) : Assert.Equal(0, .CRLT(2).intR)
        End With
        Undo()
        Assert.Equal(1, gintSJyugyo)
        f.Close()
    End Sub

    <Fact>
    Public Sub ClassInParallel_TheChosenLessonBecomesAnElectiveWithTheTargetClass()
        Make()
        Dim steps As New List(Of Func(Of Form, Boolean)) From {
            Function(fm)
                Dim d = TryCast(fm, FrmClassSelect)
                If d Is Nothing OrElse d.ControlType <> 0 Then Return False
                d.RadioSenPrn(3).Checked = True                           ' target class C3
                d._comSenPrn3_0.PerformClick()
                Return True
            End Function,
            Function(fm)
                Dim d = TryCast(fm, FrmClassSelect)
                If d Is Nothing OrElse d.ControlType <> 1 Then Return False
                d.checkSenPrn(1).CheckState = CheckState.Checked          ' runs in parallel with C1
                d._comSenPrn3_0.PerformClick()
                Return True
            End Function,
            Pick(Of frmJyuSen)(Sub(d)
                                   Assert.False(d.chkSenPrn3(5).Enabled)             ' a lesson of C2 is not offered
                                   For Each cb In d.chkSenPrn3.Skip(1) : cb.CheckState = CheckState.Unchecked : Next
                                   d.chkSenPrn3(2).CheckState = CheckState.Checked   ' C1 L2 T2
                                   d._comSenPrn3_0.PerformClick()
                               End Sub),
            SenCheck()                                                    ' no elective
        }
        Using New Driver(DialogResult.OK, steps.ToArray())
            Invoke(mdi2020.Instance, "MenuJSJclassInherit_Click", Nothing, EventArgs.Empty)
        End Using
        Assert.Equal(11, gintJyugyo)
        Assert.Equal(2, gintSJyugyo)
        With Sentaku(2)
            Assert.Equal(2, .intCRLTMAX)
            Assert.Equal(1, .CRLT(1).intC) : Assert.Equal(3, .CRLT(2).intC)
            Assert.Equal(2, .CRLT(2).intL) : Assert.Equal(2, .CRLT(2).intT)
            Assert.Equal(3, .numMAX)
        End With
        Undo()
        Assert.Equal(12, gintJyugyo)
        Assert.Equal(1, gintSJyugyo)
    End Sub

    <Fact>
    Public Sub ClassInParallel_OnAMadeTimetable_LosesNoLesson()
        Make()
        TestTimetable.Create()                                            ' the lessons are placed
        Dim steps As New List(Of Func(Of Form, Boolean)) From {
            Function(fm)
                Dim d = TryCast(fm, FrmClassSelect)
                If d Is Nothing OrElse d.ControlType <> 0 Then Return False
                d.RadioSenPrn(2).Checked = True                           ' target class C2
                d._comSenPrn3_0.PerformClick()
                Return True
            End Function,
            Function(fm)
                Dim d = TryCast(fm, FrmClassSelect)
                If d Is Nothing OrElse d.ControlType <> 1 Then Return False
                d.checkSenPrn(1).CheckState = CheckState.Checked          ' runs in parallel with C1
                d._comSenPrn3_0.PerformClick()
                Return True
            End Function,
            Pick(Of frmJyuSen)(Sub(d)
                                   For Each cb In d.chkSenPrn3.Skip(1) : cb.CheckState = CheckState.Unchecked : Next
                                   For l As Integer = 1 To 4 : d.chkSenPrn3(l).CheckState = CheckState.Checked : Next   ' all four lessons of C1
                                   d._comSenPrn3_0.PerformClick()
                               End Sub),
            SenCheck()                                                    ' no elective
        }
        Dim boxes As Integer
        Using d As New Driver(DialogResult.OK, steps.ToArray())
            Invoke(mdi2020.Instance, "MenuJSJclassInherit_Click", Nothing, EventArgs.Empty)
            boxes = d.Boxes
        End Using
        Assert.Equal(12, gintJyugyo + gintSJyugyo - 1)                    ' each lesson taken out is one new elective
        Assert.Equal(5, gintSJyugyo)                                      ' all four are electives now
        Assert.Equal(0, boxes)                                            ' and no error was shown
    End Sub

    <Fact>
    Public Sub SingleRowEdit_ChangesTheTeacherOfTheRightClickedLessonRow()
        Make()
        Dim f As frmJyugyo = LessonsGrid()
        RightClickRows(f, 6, 6, 2)                                        ' row 6: C2 L2 T2
        Using New Driver(DialogResult.OK, Pick(Of frmOTeachSEL)(Sub(d)
                                                                    Assert.Equal(2, d.cmb(3).SelectedIndex)
                                                                    d.cmb(3).SelectedIndex = 3            ' T3
                                                                    d.ButtonOK.PerformClick()
                                                                End Sub))
            mdi2020.Instance.popJEDIT_Click(Nothing, EventArgs.Empty)
        End Using
        Assert.Equal(3, JUGYO(6).CRLT(0).intT)
        Assert.Equal(2, JUGYO(6).CRLT(0).intL)
        Undo()
        Assert.Equal(2, JUGYO(6).CRLT(0).intT)
        f.Close()
    End Sub

    ' ---------------- electives window on empty settings, lesson grid paste and copy, wizard paste ----------------

    <Fact>
    Public Sub ElectivesMenu_OnANewMachinesSettings_OpensTheWholeWindowEachTime()
        Dim kept As New KeptSettings("SSIZE", "COLW00")
        Try
            OpenedTimetable()
            SaveSetting("ideaAI2026T", "SSIZE", "COLW00", "0")             ' what closing the window stores (and the default when unset)
            MESfrmSJyugyo = 1
            For i As Integer = 1 To 2                                      ' the second time after closing it
                mdi2020.Instance.menuSjyugyo.PerformClick()                ' 選択・合同・展開･TT授業
                Dim f As frmSJyugyo = frmSJyugyo.Instance
                Assert.True(f.Visible AndAlso f.Enabled)                   ' Load ran to its end (it disables the window at its start)
                Assert.Equal("T1", CStr(f.grdSJyu.Item(2, 1).Value))       ' S1's first row
                Assert.True(f.grdSJyu.Item(2, 1).InheritedStyle.BackColor.GetBrightness() > 0.5)   ' on a light cell, readable (system colours as OLE colours)
                f.Close()
                Assert.True(f.IsDisposed)
            Next
        Finally
            kept.PutBack()
        End Try
    End Sub

    ''' <summary>The lessons grid as 設定と表示 > 授業 opens it in the shown main window.</summary>
    Private Shared Function LessonsGridShown() As frmJyugyo
        OpenedTimetable()
        If Not frmAutoReport.Instance.IsMdiChild Then frmAutoReport.Instance.Close()   ' an information window earlier tests built off the main window (it covers the grid)
        MESfrmJyugyo = 1
        mdi2020.Instance.menuJyugyo.PerformClick()
        Return frmJyugyo.Instance
    End Function

    Private Shared Sub SelectCells(ByVal g As DataGridView, ByVal row As Integer, ByVal c1 As Integer, ByVal c2 As Integer)
        g.ClearSelection()
        For c As Integer = c1 To c2 : g.Item(c, row).Selected = True : Next
    End Sub

    <Fact>
    Public Sub LessonsGrid_CtrlV_EveryPastedCellLands_GridAndLessonAgree()
        Dim f As frmJyugyo = LessonsGridShown()
        Dim g As DBDataGridView = f.grdJyu
        SelectCells(g, 2, 4, 5)                                            ' row 2: C1 L2 R1 T2; class and room
        Clipboard.SetText("C2" & vbTab & "R3")
        Raise(g, "OnKeyUp", New KeyEventArgs(Keys.Control Or Keys.V))
        Assert.Equal(2, JUGYO(2).CRLT(0).intC)
        Assert.Equal(3, JUGYO(2).CRLT(0).intR)                             ' the pasted room, not the one that follows the class
        Assert.Equal("C2,R3", CStr(g.Item(4, 2).Value) & "," & CStr(g.Item(5, 2).Value))
        SelectCells(g, 3, 2, 2)                                            ' row 3: C1 L3 R4 T3; a teacher that does not exist
        Clipboard.SetText("X9")
        Raise(g, "OnKeyUp", New KeyEventArgs(Keys.Control Or Keys.V))
        Assert.Equal(3, JUGYO(3).CRLT(0).intT)
        Assert.Equal("T3", CStr(g.Item(2, 3).Value))
        f.Close()
    End Sub

    <Fact>
    Public Sub LessonsPopup_CellCopyAndPasteOfTwoRows_BothRowsLand()
        Dim f As frmJyugyo = LessonsGridShown()
        Dim m As mdi2020 = mdi2020.Instance
        Dim g As DBDataGridView = f.grdJyu
        Dim rightClick = Sub(row As Integer)
                             For r As Integer = row To row + 1 : For c As Integer = 2 To 5 : g.Item(c, r).Selected = True : Next : Next
                             Dim at = g.GetCellDisplayRectangle(5, row + 1, False).Location + New Drawing.Size(3, 3)
                             Raise(g, "OnMouseDown", New MouseEventArgs(MouseButtons.Right, 1, at.X, at.Y, 0))   ' the right button on the selected range
                             Raise(g, "OnMouseUp", New MouseEventArgs(MouseButtons.Right, 1, at.X, at.Y, 0))
                             m.PopupJyugyo.Close()
                         End Sub
        g.ClearSelection()
        rightClick(2)                                                      ' rows 2-3: T2 L2 C1 R1 / T3 L3 C1 R4
        m.POPJCelCOPY.PerformClick()                                       ' 選択したセルのコピー
        g.ClearSelection()
        rightClick(9)                                                      ' rows 9-10: T1 L1 C3 R3 / T2 L2 C3 R3
        m.POPJCelPASTE.PerformClick()                                      ' 選択したセルに貼り付け
        With JUGYO(9).CRLT(0) : Assert.Equal("2,2,1,1", String.Join(",", .intT, .intL, .intC, .intR)) : End With
        With JUGYO(10).CRLT(0) : Assert.Equal("3,3,1,4", String.Join(",", .intT, .intL, .intC, .intR)) : End With
        Assert.Equal(3, JUGYO(9).numMAX)                                   ' nothing spilled into 単位数
        f.Close()
    End Sub

    ' ---------------- real keys and clicks (xdotool) on the lesson and elective grids ----------------

    ''' <summary>Runs xdotool with these arguments on the tests' display, the forms' events handled for a moment before (the screen shows what the code set) and after.</summary>
    Private Shared Sub Xdo(ByVal args As String)
        Pump()
        Using p = Diagnostics.Process.Start(New Diagnostics.ProcessStartInfo("xdotool", args) With {.UseShellExecute = False})
            p.WaitForExit()
        End Using
        Pump()
    End Sub

    Private Shared Sub Pump()
        Dim t = Now.AddMilliseconds(300)
        Do While Now < t : Application.DoEvents() : Threading.Thread.Sleep(10) : Loop
    End Sub

    ''' <summary>xdotool's move of the mouse to point p of control c.</summary>
    Private Shared Function MouseTo(ByVal c As Control, ByVal p As Drawing.Point) As String
        Dim at = c.PointToScreen(p)
        Return "mousemove " & at.X & " " & at.Y
    End Function

    ''' <summary>xdotool's move of the mouse into cell (c, r) of grid g.</summary>
    Private Shared Function MouseToCell(ByVal g As DataGridView, ByVal c As Integer, ByVal r As Integer) As String
        Return MouseTo(g, g.GetCellDisplayRectangle(c, r, False).Location + New Drawing.Size(5, 5))
    End Function

    ''' <summary>A real click on a lesson cell, then real Down and Right keys: the current cell moves and the teacher caption follows (the program once ended here).</summary>
    <Fact>
    Public Sub LessonsGrid_RealArrowKeys_MoveTheCurrentCell()
        Dim f As frmJyugyo = LessonsGridShown()
        Dim g As DBDataGridView = f.grdJyu
        f.Location = Drawing.Point.Empty                                   ' its rows inside the main window's area
        Xdo(MouseToCell(g, 1, 2) & " click 1")   ' row 2's teacher, T2
        Xdo("key Down Right")
        Assert.Equal(New Drawing.Point(2, 3), g.CurrentCellAddress)        ' row 3's subject
        Assert.Equal("T3先生の授業", f.lblT(0).Text)
        f.Close()
    End Sub

    ''' <summary>設定と表示 > 選択・合同・展開・TT授業の表入力設定 (FrmSJyuAdd) with two real clicks: the current cell follows, and the program goes on.</summary>
    <Fact>
    Public Sub ElectiveTableInput_RealClicksMoveTheCurrentCell()
        OpenedTimetable()
        mdi2020.Instance.menuSJyuAdd.PerformClick()
        Dim f As FrmSJyuAdd = FrmSJyuAdd.Instance
        Dim g As DBDataGridView = f.grdSJyu
        f.Location = Drawing.Point.Empty
        For c As Integer = 2 To 3
            Xdo(MouseToCell(g, c, 1) & " click 1")
        Next
        Assert.Equal(New Drawing.Point(3, 1), g.CurrentCellAddress)
        f.Close()
    End Sub

    ''' <summary>FrmSJyuAdd with real double-clicks on the slot cells of two new rows: adding the second row keeps the first row's slot choice, and a paste that adds a third row keeps the second's.</summary>
    <Fact>
    Public Sub ElectiveTableInput_RealDoubleClicksOnNewRows_KeepTheRowsAboveSlots()
        OpenedTimetable()
        mdi2020.Instance.menuSJyuAdd.PerformClick()
        Dim f As FrmSJyuAdd = FrmSJyuAdd.Instance
        Dim g As DBDataGridView = f.grdSJyu
        f.Location = Drawing.Point.Empty
        f.ComboN.SelectedIndex = 2                                         ' two hours
        Dim slots = Function(r As Integer) New String(CType(GetF(f, "wkSENTAKU"), Define2.TblAllJYUGYO).CRLT(r).jFlg, 0, 2)
        Xdo(MouseToCell(g, 8, 1) & " click --repeat 2 --delay 80 1")       ' row 1 added, its hour 1 taken off
        Assert.Equal("　○", slots(1))
        Xdo(MouseToCell(g, 9, 2) & " click --repeat 2 --delay 80 1")       ' row 2 added, its hour 2 taken off
        Assert.Equal("　○ ○　", slots(1) & " " & slots(2))
        g.CurrentCell = g(1, 3) : g(1, 3).Value = "P"                     ' a name pasted on row 3 adds it
        Invoke(f, "grdSJyu_Pasted")
        Assert.Equal("　○ ○　 ○○", slots(1) & " " & slots(2) & " " & slots(3))
        Answered(Sub() f.Close(), reply:=DialogResult.OK)                 ' (its edits dropped)
    End Sub

    ''' <summary>
    ''' With real input: a click shows the row's teacher; Enter, Escape, Down and Enter move the current cell and change no
    ''' teacher; shift+Down and shift+Right extend the selection.
    ''' </summary>
    <Fact>
    Public Sub LessonsGrid_RealClickEnterAndShiftArrows()
        Dim f As frmJyugyo = LessonsGridShown()
        Dim g As DBDataGridView = f.grdJyu
        f.Location = Drawing.Point.Empty
        Dim teachers = Function() String.Join(",", Enumerable.Range(1, gintJyugyo).Select(Function(k) JUGYO(k).CRLT(0).intT))
        Dim before As String = teachers()
        Xdo(MouseToCell(g, 2, 4) & " click 1")   ' row 4's teacher, T4
        Assert.Equal("T4先生の授業", f.lblT(0).Text)
        Xdo("key Return Escape Down Return")
        Assert.Equal(before, teachers())
        Assert.Equal(New Drawing.Point(2, 7), g.CurrentCellAddress)
        Xdo("key shift+Down")
        Assert.Equal(2, g.SelectedCells.Count)                             ' rows 7-8's teachers
        Xdo("key shift+Right")
        Assert.Equal(New Drawing.Point(3, 8), g.CurrentCellAddress)
        Assert.True(g(2, 7).Selected AndAlso g(3, 8).Selected)              ' (Mono adds the new cell's row, not the whole block)
        f.Close()
    End Sub

    ''' <summary>
    ''' With real input: Enter in the lessons grid and in FrmSJyuAdd's grid edits no row and adds no lesson; the subject list
    ''' that a teacher chosen with the keys opens stands on that row at 未設定, and a click that leaves the teacher list opens none.
    ''' </summary>
    <Fact>
    Public Sub LessonAndElectiveGrids_RealEnterEditsNothing_TheSubjectListStaysOnItsRow()
        Dim f As frmJyugyo = LessonsGridShown()
        f.Location = Drawing.Point.Empty
        Xdo(MouseToCell(f.grdJyu, 2, 5) & " click 1 key Delete")               ' row 5: no teacher
        Xdo(MouseToCell(f.grdJyu, 2, 3) & " click --repeat 2 --delay 80 1 key Down Return")   ' row 3: T3 -> T4 in its list
        Xdo(MouseToCell(f.grdJyu, 2, 4) & " click 1 key Return")
        Xdo(MouseToCell(f.grdJyu, 2, 12) & " click 1 key Return")             ' the last lesson
        Assert.Equal("1,2,4,4,0,2,3,4,1,2,3,4", String.Join(",", Enumerable.Range(1, gintJyugyo).Select(Function(k) JUGYO(k).CRLT(0).intT)))
        f.Close()
        mdi2020.Instance.menuSJyuAdd.PerformClick()
        Dim s As FrmSJyuAdd = FrmSJyuAdd.Instance
        Dim sg As DBDataGridView = s.grdSJyu
        s.Location = Drawing.Point.Empty
        Dim rows = Function() String.Join(" ", Enumerable.Range(1, 3).Select(Function(k) CType(GetF(s, "wkSENTAKU"), Define2.TblAllJYUGYO).CRLT(k)).Select(Function(c) c.intT & "/" & c.intL))
        Xdo(MouseToCell(sg, 2, 1) & " click --repeat 2 --delay 80 1 key Down Down Return")   ' row 1's teacher T1
        Assert.True(s.comboL.Visible AndAlso s.comboL.Focused AndAlso s.comboL.SelectedIndex = 0)
        Assert.Equal(sg.Top + sg.GetCellDisplayRectangle(3, 1, False).Top, s.comboL.Top)
        Xdo("key Down Down Return")                                        ' its subject L2
        Xdo(MouseToCell(sg, 2, 1) & " click 1 key Return")
        Xdo(MouseToCell(sg, 2, 2) & " click --repeat 2 --delay 80 1 key Down Return Escape")  ' row 2's teacher T2, its subject list left unset
        Xdo(MouseToCell(sg, 2, 3) & " click --repeat 2 --delay 80 1 key Down")               ' row 3's teacher T3, left by a click on row 1
        Xdo(MouseToCell(sg, 6, 1) & " click 1 " & MouseToCell(sg, 6, 2) & " click 1")
        Assert.Equal("1/2 2/0 3/0", rows())
        Answered(Sub() s.Close(), reply:=DialogResult.OK)                 ' (its edits dropped)
    End Sub

    ''' <summary>
    ''' With real clicks: grid g's window put at the top left and the information window beside it; that one clicked (made active),
    ''' a right-click on the teacher of row r1 and the popup's cell copy, then the same with row r2 and cell paste.
    ''' </summary>
    Private Shared Sub CopyTeacherAfterAnotherWindow(ByVal g As DataGridView, ByVal popup As ContextMenuStrip, ByVal r1 As Integer, ByVal copy As ToolStripItem, ByVal r2 As Integer, ByVal paste As ToolStripItem)
        Dim info As Form = frmAutoReport.Instance
        info.Show() : Pump()                                               ' (its first Shown puts it at the top left)
        g.FindForm().Location = Drawing.Point.Empty
        info.Location = New Drawing.Point(g.FindForm().Right, 0) : info.BringToFront()
        For Each x In {Tuple.Create(r1, copy), Tuple.Create(r2, paste)}
            Xdo(MouseTo(info, New Drawing.Point(30, 60)) & " click 1")
            Assert.Same(info, mdi2020.Instance.ActiveMdiChild)
            Xdo(MouseToCell(g, 2, x.Item1) & " click 3")
            Xdo(MouseTo(popup, x.Item2.Bounds.Location + New Drawing.Size(20, 5)) & " click 1")
        Next
        info.Location = Drawing.Point.Empty
    End Sub

    ''' <summary>The lessons' and the electives' popup cell copy and paste, each right-click made while another window was active.</summary>
    <Fact>
    Public Sub LessonsAndElectivesPopup_CellCopyPasteAfterAnotherWindowWasActive()
        Dim f As frmJyugyo = LessonsGridShown()
        Dim m As mdi2020 = mdi2020.Instance
        CopyTeacherAfterAnotherWindow(f.grdJyu, m.PopupJyugyo, 2, m.POPJCelCOPY, 9, m.POPJCelPASTE)
        Assert.Equal(2, JUGYO(9).CRLT(0).intT)                             ' row 9's T1 became row 2's T2
        f.Close()
        If Not frmSJyugyo.Instance.IsMdiChild Then frmSJyugyo.Instance.Close()   ' one an earlier test built off the main window
        MESfrmSJyugyo = 1
        m.menuSjyugyo.PerformClick()                                       ' 選択・合同・展開･TT授業, on S1
        Dim s As frmSJyugyo = frmSJyugyo.Instance
        CopyTeacherAfterAnotherWindow(s.grdSJyu, m.PopupSJyugyo, 1, m.POPSJCelCOPY, 2, m.POPSJCelPASTE)
        Assert.Equal(1, Sentaku(1).CRLT(2).intT)                           ' S1's second row: T2 became T1
        s.Close()
    End Sub

    <Fact>
    Public Sub LessonWizard_AfterCopy_PasteAndInsertCopiedRowAreOfferedAndWork()
        OpenedTimetable()
        JKantan.IntKantanMAX = 0                                           ' no wizard rows kept from an earlier test's run of the wizard
        Dim m As mdi2020 = mdi2020.Instance
        Dim offered As Boolean, rows As New List(Of String)
        Using New Driver(DialogResult.OK, Pick(Of frmSetteiWZ2)(Sub(d)
                                                                    Dim g As DataGridView = d.grdjyu
                                                                    Dim rightClick = Sub(row As Integer)
                                                                                         Invoke(d, "grdjyu_CellMouseUp", g, New DataGridViewCellMouseEventArgs(3, row, 3, 3, New MouseEventArgs(MouseButtons.Right, 1, 3, 3, 0)))
                                                                                         m.PopupKmenu.Close()
                                                                                     End Sub
                                                                    g.Rows.Add(Nothing, Nothing, Nothing, "3", "G", "1,2")
                                                                    g.Rows.Add(Nothing, Nothing, Nothing, "2", "", "3")
                                                                    rightClick(0)
                                                                    m.popKCOPY.PerformClick()                     ' コピー
                                                                    rightClick(1)
                                                                    offered = m.popKPASTE.Enabled AndAlso m.popKCINS.Enabled
                                                                    m.popKCINS.PerformClick()                     ' 複写行挿入
                                                                    For r As Integer = 0 To g.RowCount - 2 : rows.Add(CStr(g.Item(3, r).Value) & CStr(g.Item(5, r).Value)) : Next
                                                                    d.ButtonCancel.PerformClick()
                                                                End Sub))
            frmSetteiWZ2.Instance.ShowDialog(m)                               ' as 簡単授業登録 opens it
        End Using
        Assert.True(offered)
        Assert.Equal({"31,2", "31,2", "23"}, rows)
    End Sub

End Class
