Option Strict Off
Option Explicit On

Imports System.Reflection
Imports IdeaAI2026
Imports IdeaAI2026.Define
Imports IdeaAI2026.Define2

''' <summary>
''' Options stored for the next start, undo modes, removing and fixing pieces,
''' the AI list popups' routines and the Help menu. Each test starts from TestTimetable.Make()
''' and runs the handler the menu runs (mdi2020 itself is not shown: that runs Sub Main and its
''' licence check).
''' </summary>
<Collection("IdeaAI2026 UI")>
Public Class OptionsAdjustHelpTests

    ''' <summary>The small timetable, created by the AI as the creation menu does.</summary>
    Private Shared Sub Created()
        TestTimetable.Make()
        LoadMarks()
        gintDAME = 0
        gintMASK = fstriNMExpand("0") : gintTeachMASK = 0 : gintClassMASK = 0 : gintLessonMASK = 0
        ItteModosi.gintItteFLG = 1 : ItteModosi.TesuCNT = 0 : ItteModosi.ItteCount = 0
        ItteModosi.sItteCLEAR()
        TestTimetable.Create()
        gintDAME = 0
        MainAndSub.sJSSETALL(True)
    End Sub

    Private Shared Function Snapshot() As String
        Dim sb As New System.Text.StringBuilder
        For k As Integer = 1 To gintJyugyo
            For j As Integer = 1 To JUGYO(k).numMAX
                sb.Append(JUGYO(k).intDnum(j) & "/" & JUGYO(k).intHnum(j) & "/" & JUGYO(k).intNKJH(j).intHOPT & ";")
            Next
        Next
        For s As Integer = 1 To gintSJyugyo
            For j As Integer = 1 To Sentaku(s).numMAX
                sb.Append(Sentaku(s).intDnum(j) & "/" & Sentaku(s).intHnum(j) & "/" & Sentaku(s).intNKJH(j).intHOPT & ";")
            Next
        Next
        Return sb.ToString()
    End Function

    ''' <summary>Runs action; every modal window it opens is answered (OK / first button) and its text recorded.</summary>
    Private Shared Function Dialogs(action As Action, Optional answer As Action(Of Form) = Nothing) As String
        Dim seen As New System.Text.StringBuilder
        Using New FormWatch(300, Sub(f)
                                     If Not f.Modal Then Exit Sub
                                     Dim fi = f.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
                                     seen.Append(f.Text & ":" & If(fi Is Nothing, "", CStr(fi.GetValue(f))) & ";")
                                     Try
                                         If answer IsNot Nothing AndAlso fi Is Nothing Then answer(f) Else f.Close()
                                     Catch ex As Exception
                                         seen.Append("!" & ex.Message & ";") : f.Close()
                                     End Try
                                 End Sub)
            action()
        End Using
        Return seen.ToString()
    End Function

    ' ---------------------------------------------------------------- options

    ''' <summary>
    ''' With an option set (profile) chosen, the start reads the profile's section after the general one:
    ''' a change made in the options window must be in the profile's section when the window closes.
    ''' </summary>
    <Fact>
    Public Sub Options_ChangeUnderAProfileIsReadBackAtTheNextStart()
        TestTimetable.Make()
        Dim keep = {New KeptSettings("OPTION1", "OPTMAX", "DoNotShowREDYELLOW"), New KeptSettings("OPTION", "OPTMAX", "DoNotShowREDYELLOW"), New KeptSettings("USER", "gstrOptReg")}
        Try
            SaveSetting("ideaAI2026T", "USER", "gstrOptReg", "1")
            gstrOptReg = "1" : gintOPTMAX = -5 : GInt_DoNotShowRedYellow = 0
            AutoReportWithoutMain()
            Dim f As frmOption = Nothing
            Dialogs(Sub() f = NewChild(Of frmOption)())
            f.CheckJIKAN.CheckState = CheckState.Checked
            f.CheckSINT_NoRedYellowChofuku.CheckState = CheckState.Checked
            Assert.Equal(5, gintOPTMAX)
            f.TextDAY.Text = "0.3"                                         ' a fraction that rounds to 0 is refused
            Assert.Contains("入力エラー", Dialogs(Sub() Invoke(f, "TextDAY_Leave", f.TextDAY, EventArgs.Empty)))
            Assert.Equal(5, gintOPTMAX)
            ' the constructor joins Handles Me.FormClosing; run it as Close would
            Dialogs(Sub() Invoke(f, "frmOption_FormClosing", f, New FormClosingEventArgs(CloseReason.UserClosing, False)))
            f.Close()
            ' what fiRegCheck reads for profile 1
            Assert.Equal("5", GetSetting("ideaAI2026T", "OPTION" & gstrOptReg, "OPTMAX", ""))
            Assert.Equal("1", GetSetting("ideaAI2026T", "OPTION" & gstrOptReg, "DoNotShowREDYELLOW", "0"))
        Finally
            For Each k In keep : k.PutBack() : Next
            gstrOptReg = "0"
        End Try
    End Sub

    ''' <summary>Double-click list settings (FrmOptionDblC) are stored under the keys the start reads.</summary>
    <Fact>
    Public Sub OptionsDblC_CheckIsStoredUnderTheKeyStartReads()
        Dim key = "DBLC_SENT1_2"
        Dim keep As New KeptSettings("OPTVIEW", key)
        Try
            Dim f As New FrmOptionDblC()
            f.Show()
            f.RadioB_ichi1AI.Checked = True
            f.RadioB_Opt1R.Checked = True
            For Each v In {Not f.CheckBSEN_T.Checked, Not f.CheckBSEN_T.Checked}
                f.CheckBSEN_T.Checked = v
                Assert.Equal(If(v, "1", "0"), GetSetting("ideaAI2026T", "OPTVIEW", key, "x"))
                Assert.Equal(If(v, 1, 0), GINT_DBLC_BSEN_T(1, 2))
            Next
            f.Close()
        Finally
            keep.PutBack()
        End Try
    End Sub

    ' ---------------------------------------------------------------- undo modes

    ''' <summary>
    ''' Undo menu: undo to the first step gives back the created timetable, redo to the last gives all
    ''' edits back, the blue frame marks only a changed piece, clearing the history leaves nothing to undo,
    ''' and the off / limited recording modes are stored under the name the start reads.
    ''' </summary>
    <Fact>
    Public Sub Undo_FirstLastClearAndRecordingModes()
        Created()
        Dim m = mdi2020.Instance
        Dialogs(Sub() UndoSteps(m))
    End Sub

    Private Shared Sub UndoSteps(m As mdi2020)
        Dim keep As New KeptSettings("USER", "ITTE")
        Try
            Dim before = Snapshot()
            m.menuHAZUSHIT_Click(Nothing, EventArgs.Empty)   '単駒はずし（1手）
            Dim d As Integer = JUGYO(1).intDnum(2), h As Integer = JUGYO(1).intHnum(2)
            m.menuSHITEIA_Click(Nothing, EventArgs.Empty)    '全確定（2手）
            Dim after = Snapshot()
            Assert.NotEqual(before, after)
            Assert.Equal(2, ItteModosi.ItteCount)
            '直前の一手だけを青枠で：確定にした駒は変わっている
            m.menuItteViewAll.Checked = True : m.menuItteView.Checked = False
            m.menuItteView_Click(Nothing, EventArgs.Empty)
            Assert.Equal(1, ItteModosi.gintItteView)
            Invoke(m, "MenuItteModoshiFirst_Click", Nothing, EventArgs.Empty)
            Assert.Equal(before, Snapshot())
            Assert.Equal(0, ItteModosi.ItteCount)
            Invoke(m, "MenuItteModoshiUndoEnd_Click", Nothing, EventArgs.Empty)
            Assert.Equal(after, Snapshot())
            m.menuIttecls_Click(Nothing, EventArgs.Empty)
            Dim n = ItteModosi.ItteCount
            m.menuItteModosi_Click(Nothing, EventArgs.Empty)
            Assert.Equal(after, Snapshot())
            Assert.True(n < 2)
            '記憶しない：編集しても戻せない。設定は起動時に読む名前に
            m.menuItteNot.Checked = False
            m.menuItteNot_Click(Nothing, EventArgs.Empty)
            Assert.Equal("0", GetSetting("ideaAI2026T", "USER", "ITTE", ""))
            m.menuSHITEIB_Click(Nothing, EventArgs.Empty)
            Dim released = Snapshot()
            m.menuItteModosi_Click(Nothing, EventArgs.Empty)
            Assert.Equal(released, Snapshot())
            '控えめ記憶
            m.menuItteLittle.Checked = False
            m.menuItteLittle_Click(Nothing, EventArgs.Empty)
            Assert.Equal(2, ItteModosi.gintItteFLG)
            Assert.Equal("2", GetSetting("ideaAI2026T", "USER", "ITTE", ""))
            m.menuSHITEIA_Click(Nothing, EventArgs.Empty)
            Assert.NotEqual(released, Snapshot())
            m.menuItteModosi_Click(Nothing, EventArgs.Empty)
            Assert.Equal(released, Snapshot())
        Finally
            keep.PutBack()
            ItteModosi.gintItteFLG = 1
        End Try
    End Sub

    ' ---------------------------------------------------------------- removing and fixing

    ''' <summary>Fix all, release single pieces only, release all: regular pieces 10/20, electives 30/40.</summary>
    <Fact>
    Public Sub Fixing_AllSingleOnlyAndRelease()
        Created()
        Dim m = mdi2020.Instance
        m.menuSHITEIA_Click(Nothing, EventArgs.Empty)
        For k As Integer = 1 To gintJyugyo
            For j As Integer = 1 To JUGYO(k).numMAX
                If JUGYO(k).intDnum(j) > 0 Then Assert.Equal(20, CInt(JUGYO(k).intNKJH(j).intHOPT))
            Next
        Next
        Assert.Equal(40, CInt(Sentaku(1).intNKJH(1).intHOPT))
        m.menuSHITEIC_Click(Nothing, EventArgs.Empty)
        Assert.True(10 = JUGYO(2).intNKJH(1).intHOPT, "L2 fixed: " & Snapshot())
        Assert.Equal(40, CInt(Sentaku(1).intNKJH(1).intHOPT))
        m.menuSHITEIB_Click(Nothing, EventArgs.Empty)
        Assert.Equal(30, CInt(Sentaku(1).intNKJH(1).intHOPT))
        Assert.Equal(10, CInt(JUGYO(1).intNKJH(1).intHOPT))
    End Sub

    ''' <summary>
    ''' Remove single pieces (the fixed piece stays, with the program's message), remove all, and
    ''' remove the pieces of one day (frmJDHHaz, by clicking the day's header).
    ''' </summary>
    <Fact>
    Public Sub Removing_SingleAllAndByDay()
        Created()
        Dim m = mdi2020.Instance
        Dim msg = Dialogs(Sub() m.menuHAZUSHIT_Click(Nothing, EventArgs.Empty))
        Assert.Contains("単駒の授業のみ駒はずししました", msg)
        Assert.Equal(1, CInt(JUGYO(1).intDnum(1)))                  '確定駒は残る
        Assert.Equal(1 + 2, PlacedCount())                               '確定1 + 選択授業2
        Created()
        msg = Dialogs(Sub() m.menuHAZUSHIZ_Click(Nothing, EventArgs.Empty))
        Assert.Contains("確定授業は駒はずしできませんでした", msg)
        Assert.Equal(1, PlacedCount())
        Created()
        Dim onDay2 As Integer = 0, total As Integer = PlacedCount()
        For k As Integer = 1 To gintJyugyo
            For j As Integer = 1 To JUGYO(k).numMAX
                If JUGYO(k).intDnum(j) = 2 Then onDay2 += 1
            Next
        Next
        For j As Integer = 1 To Sentaku(1).numMAX
            If Sentaku(1).intDnum(j) = 2 Then onDay2 += 1
        Next
        Assert.True(onDay2 > 0)
        Dialogs(Sub() m.menuHAZUSHIDH_Click(Nothing, EventArgs.Empty),
                Sub(f)
                    Dim j = DirectCast(f, frmJDHHaz)
                    Invoke(j, "PicY_MouseUp", j.PicY, New MouseEventArgs(MouseButtons.Left, 1, CInt(j.PicY.Width / gintDay * 1.5), 2, 0))
                    j.Command4.PerformClick()
                End Sub)
        Assert.True(m.Enabled)
        Assert.Equal(total - onDay2, PlacedCount())
        For k As Integer = 1 To gintJyugyo
            For j As Integer = 1 To JUGYO(k).numMAX
                Assert.NotEqual(2, CInt(JUGYO(k).intDnum(j)))
            Next
        Next
    End Sub

    ''' <summary>Specified electives (frmSChoicee) and specified lessons (frmAIT, frmAIL, frmAIC, frmAIR): fix, release, remove.</summary>
    <Fact>
    Public Sub SpecifiedLessonsAndElectives_FixReleaseAndRemove()
        Created()
        Dim m = mdi2020.Instance
        Dim pick As Action(Of Form) = Sub(f)
                                          Dim c = DirectCast(f, frmSChoicee)
                                          c.lstSel.SetItemChecked(0, True)
                                          c.comNext.PerformClick()
                                      End Sub
        Dialogs(Sub() m.menuSHITEIs3_Click(Nothing, EventArgs.Empty), pick)
        Assert.Equal(40, CInt(Sentaku(1).intNKJH(1).intHOPT))
        Dialogs(Sub() m.menuSHITEIs4_Click(Nothing, EventArgs.Empty), pick)
        Assert.Equal(30, CInt(Sentaku(1).intNKJH(1).intHOPT))
        Dim before = PlacedCount()
        Dialogs(Sub() m.menuSHITEIs5_Click(Nothing, EventArgs.Empty), pick)
        Assert.Equal(0, CInt(Sentaku(1).intDnum(1)))
        Assert.Equal(0, CInt(Sentaku(1).intDnum(2)))
        Assert.Equal(before - 2, PlacedCount())
        '指定授業（先生→科目→クラス→教室の順に選ぶ）：科目 L4 だけを確定、解除、駒はずし
        Dim onlyL4 As Action(Of Form) = Sub(f)
                                            If Not ChooseL4(f) Then Throw New InvalidCastException(f.Text)
                                        End Sub
        Dim l4 = Function() Enumerable.Range(1, gintJyugyo).Where(Function(k) JUGYO(k).CRLT(0).intL = 4).ToList()
        Dim dbg = Dialogs(Sub() m.menuSHITEI3_Click(Nothing, EventArgs.Empty), onlyL4)
        Assert.DoesNotContain("!", dbg)
        For Each k In l4()
            For j As Integer = 1 To JUGYO(k).numMAX
                If JUGYO(k).intDnum(j) > 0 Then Assert.Equal(20, CInt(JUGYO(k).intNKJH(j).intHOPT))
            Next
        Next
        Assert.True(10 = JUGYO(2).intNKJH(1).intHOPT, "L2 fixed: " & Snapshot())
        dbg = Dialogs(Sub() m.menuSHITEI4_Click(Nothing, EventArgs.Empty), onlyL4)
        Assert.DoesNotContain("!", dbg)
        Assert.True(10 = JUGYO(l4()(0)).intNKJH(1).intHOPT, "L4 not released: " & Snapshot())
        before = PlacedCount()
        Dialogs(Sub() m.menuSHITEI5_Click(Nothing, EventArgs.Empty), onlyL4)
        Assert.True(l4().All(Function(k) Enumerable.Range(1, JUGYO(k).numMAX).All(Function(j) JUGYO(k).intDnum(j) = 0)))
        Assert.Equal(before - 9, PlacedCount())
    End Sub

    ' ---------------------------------------------------------------- the AI list popups

    ''' <summary>popup9 on a placed piece: fixed / normal, then remove it.</summary>
    <Fact>
    Public Sub ListPopup_FixedNormalAndRemove()
        Created()
        Dim m = mdi2020.Instance
        Dim k As Integer = 2
        Dim d As Integer = JUGYO(k).intDnum(1), h As Integer = JUGYO(k).intHnum(1)
        Dim c = JUGYO(k).CRLT(0)
        TENAOSI.TeMigi = New TENAOSI.TenaDDS
        TENAOSI.TeMigi.sDD = d : TENAOSI.TeMigi.sHH = h : TENAOSI.TeMigi.sCC = c.intC : TENAOSI.TeMigi.sRR = c.intR
        TENAOSI.TeMigi.sLL = c.intL : TENAOSI.TeMigi.sTT = c.intT : TENAOSI.TeMigi.sJJ = k : TENAOSI.TeMigi.sjNUM = 1
        TENAOSI.TeMigi.sKnum = JUGYO(k).intNKJH(1).intKnum : TENAOSI.TeMigi.sLEN = 1 : TENAOSI.TeMigi.sOPT = 10
        m.pop1TuKaku_Click(Nothing, EventArgs.Empty)
        Assert.Equal(20, CInt(JUGYO(k).intNKJH(1).intHOPT))
        TENAOSI.TeMigi.sOPT = 20
        Dim msg = Dialogs(Sub() m.pop1Hazusi_Click(Nothing, EventArgs.Empty))
        Assert.Contains("確定授業は駒はずしできません", msg)
        Assert.Equal(d, CInt(JUGYO(k).intDnum(1)))
        m.pop1TuKaku_Click(Nothing, EventArgs.Empty)
        Assert.Equal(10, CInt(JUGYO(k).intNKJH(1).intHOPT))
        TENAOSI.TeMigi.sOPT = 10
        m.pop1Hazusi_Click(Nothing, EventArgs.Empty)
        Assert.Equal(0, CInt(JUGYO(k).intDnum(1)))
    End Sub

    ''' <summary>
    ''' Swap proposal for a placed piece (what popup9's 振替提案 opens): frmTEIAN lists proposals; a click on
    ''' a proposed slot selects it, next / previous step through its variants and wrap, store / recall
    ''' bring the selection back, adopt moves the piece there without putting a teacher, room or class
    ''' twice in a period, and one undo gives the timetable back.
    ''' </summary>
    <Fact>
    Public Sub Proposal_SelectNextPreviousStoreRecallAdopt()
        Created()
        InstanceBuilt(GetType(frmTeianV)) : AutoReportWithoutMain()
        Dim k As Integer = 2
        Dim before = Snapshot()
        TENAOSI.TeachTeNaMode = 1 : TENAOSI.TenaSJ = 1 : TENAOSI.tenaNUM = k : TENAOSI.tenaJnum = 1
        TENAOSI.tenaKnum = JUGYO(k).intNKJH(1).intKnum : TENAOSI.tenaLen = 1
        TENAOSI.TenaDD = JUGYO(k).intDnum(1) : TENAOSI.TenaHH = JUGYO(k).intHnum(1)
        gintTryLIMIT = 0 : gintTEIANV = 0
        Dim f = frmTEIAN.Instance
        Dim msg = Dialogs(Sub() f.Show(Nothing))
        Assert.Equal("", msg)
        Assert.True(TENAOSI.TeNAMAX > 0, "no proposal")
        Dim tgt = ClickFreeProposal(f, "no slot to click")
        Assert.Equal(CInt(tgt.intDDD), CInt(GetF(f, "selDD")))
        Assert.Equal(CInt(tgt.intDHH), CInt(GetF(f, "selHH")))
        Dim max = CInt(GetF(f, "selMAX"))
        f.Command3.PerformClick()
        Assert.Equal(If(max = 0, 0, 1), CInt(GetF(f, "selNO")))
        f.Command4.PerformClick() : f.Command4.PerformClick()
        Assert.Equal(max, CInt(GetF(f, "selNO")))
        f.Command3.PerformClick()
        Assert.Equal(0, CInt(GetF(f, "selNO")))
        f._Command5_0.PerformClick()
        Assert.True(f._Command6_0.Enabled)
        Invoke(f, "Picture1_MouseDown", f.Picture1, New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0))
        f._Command6_0.PerformClick()
        Assert.Equal(CInt(tgt.intDDD), CInt(GetF(f, "selDD")))
        Assert.Equal(CInt(tgt.intDHH), CInt(GetF(f, "selHH")))
        msg = Dialogs(Sub() f.Command2.PerformClick())
        Assert.Equal("", msg)
        Assert.Equal(CInt(tgt.intDDD), CInt(JUGYO(k).intDnum(1)))
        Assert.Equal(CInt(tgt.intDHH), CInt(JUGYO(k).intHnum(1)))
        For Each kind In {0, 1, 2}
            Dim seen As New HashSet(Of String)
            For kk As Integer = 1 To gintJyugyo
                For j As Integer = 1 To JUGYO(kk).numMAX
                    If JUGYO(kk).intDnum(j) = 0 Then Continue For
                    Dim c = JUGYO(kk).CRLT(0)
                    Dim who = If(kind = 0, c.intT, If(kind = 1, c.intR, c.intC))
                    Assert.True(seen.Add(who & "@" & JUGYO(kk).intDnum(j) & "/" & JUGYO(kk).intHnum(j)), "twice: " & kind & " " & who)
                Next
            Next
        Next
        mdi2020.Instance.menuItteModosi_Click(Nothing, EventArgs.Empty)
        Assert.Equal(before, Snapshot())
    End Sub

    ''' <summary>popup10 on an unplaced piece: placement proposal (frmTEIAN), click a proposed slot, adopt.</summary>
    <Fact>
    Public Sub Proposal_PlacementForAnUnplacedPiece()
        Created()
        InstanceBuilt(GetType(frmTeianV)) : AutoReportWithoutMain()
        Dim m = mdi2020.Instance
        Dim k As Integer = 3
        Point(1, k, 1)
        m.pop1Hazusi_Click(Nothing, EventArgs.Empty)
        Assert.Equal(0, CInt(JUGYO(k).intDnum(1)))
        Point(1, k, 1)
        gintTryLIMIT = 0 : gintTEIANV = 0
        Assert.Equal("", Dialogs(Sub() m.pop2Koma_Click(Nothing, EventArgs.Empty)))
        Dim f = frmTEIAN.Instance
        Assert.True(f.Visible)
        Dim tgt = ClickFreeProposal(f, "no proposal")
        Assert.Equal("", Dialogs(Sub() f.Command2.PerformClick()))
        Assert.Equal(CInt(tgt.intDDD), CInt(JUGYO(k).intDnum(1)))
        Assert.Equal(CInt(tgt.intDHH), CInt(JUGYO(k).intHnum(1)))
    End Sub

    ''' <summary>Clicks frmTEIAN's first level-1 proposal on a free slot and returns it.</summary>
    Private Shared Function ClickFreeProposal(f As frmTEIAN, none As String) As TENAOSI.tblTEIAN
        Dim tgt As TENAOSI.tblTEIAN = Nothing
        For i As Integer = 1 To TENAOSI.TeNAMAX
            Dim t = TENAOSI.TeNA(i)
            If t.intLeveL = 1 AndAlso t.intDDD > 0 AndAlso TENAOSI.TenaARI.iNM(t.intDDD, t.intDHH) = 0 Then tgt = t : Exit For
        Next
        Assert.True(tgt.intDDD > 0, none)
        Dim at = New MouseEventArgs(MouseButtons.Left, 1, CInt(CSng(GetF(f, "pXX")) * (tgt.intDDD - 0.5)), CInt(CSng(GetF(f, "pYY")) * (tgt.intDHH - 0.5)), 0)
        Invoke(f, "Picture1_MouseDown", f.Picture1, at)
        Invoke(f, "Picture1_MouseUp", f.Picture1, at)
        Return tgt
    End Function

    Private Shared Sub Point(sj As Integer, k As Integer, j As Integer)
        Dim t = If(sj = 1, JUGYO(k), Sentaku(k))
        Dim c = If(sj = 1, t.CRLT(0), t.CRLT(1))
        TENAOSI.TeMigi = New TENAOSI.TenaDDS
        TENAOSI.TeMigi.sSJ = sj : TENAOSI.TeMigi.sJJ = k : TENAOSI.TeMigi.sjNUM = j : TENAOSI.TeMigi.sKnum = t.intNKJH(j).intKnum
        TENAOSI.TeMigi.sLEN = 1 : TENAOSI.TeMigi.sDD = t.intDnum(j) : TENAOSI.TeMigi.sHH = t.intHnum(j)
        TENAOSI.TeMigi.sCC = c.intC : TENAOSI.TeMigi.sRR = c.intR : TENAOSI.TeMigi.sLL = c.intL : TENAOSI.TeMigi.sTT = c.intT
        TENAOSI.TeMigi.sOPT = t.intNKJH(j).intHOPT
    End Sub

    ''' <summary>
    ''' popup9 / popup10: delete a placed piece (it is taken off and the lesson has one piece less),
    ''' add a piece (one more, unplaced), delete an unplaced elective piece; undo gives each back.
    ''' </summary>
    <Fact>
    Public Sub ListPopup_DeleteAndAddPieces()
        Created()
        Dim m = mdi2020.Instance
        Dim k As Integer = 4, n As Integer = JUGYO(k).numMAX, total As Integer = PlacedCount()
        Point(1, k, n)
        Invoke(m, "Pop1komaDel_Click", Nothing, EventArgs.Empty)
        Assert.Equal(n - 1, CInt(JUGYO(k).numMAX))
        Assert.Equal(total - 1, PlacedCount())
        Assert.Equal(New String("○"c, n - 1), New String(JUGYO(k).CRLT(0).jFlg).Substring(0, n).Replace("　", "").Trim())
        Point(1, k, 1)
        Invoke(m, "Pop1komaAdd_Click", Nothing, EventArgs.Empty)
        Assert.Equal(n, CInt(JUGYO(k).numMAX))
        Assert.Equal(10, CInt(JUGYO(k).intNKJH(n).intHOPT))
        Assert.Equal(0, CInt(JUGYO(k).intDnum(n)))
        m.menuItteModosi_Click(Nothing, EventArgs.Empty)
        Assert.Equal(n - 1, CInt(JUGYO(k).numMAX))
        '選択授業：駒を1つ足して（未配置）、それを削除
        Dim s As Integer = 1, sn As Integer = Sentaku(s).numMAX
        Point(2, s, 1)
        Invoke(m, "Pop2komaAdd_Click", Nothing, EventArgs.Empty)
        Assert.Equal(sn + 1, CInt(Sentaku(s).numMAX))
        Assert.Equal(30, CInt(Sentaku(s).intNKJH(sn + 1).intHOPT))
        Point(2, s, sn + 1)
        Invoke(m, "pop2komaDel_Click", Nothing, EventArgs.Empty)
        Assert.Equal(sn, CInt(Sentaku(s).numMAX))
        Assert.Equal(" "c, Sentaku(s).CRLT(1).jFlg(sn))
    End Sub

    ''' <summary>
    ''' Specified-info lists (FrmSpecificTenaV3): double-click a row's class cell, pick a class in
    ''' FrmShiteiCRLT, and the row holds it and shows its name; the list window (frmTenav3) draws that
    ''' row; the delete column empties the row.
    ''' </summary>
    <Fact>
    Public Sub SpecifiedInfoList_SetShowAndDelete()
        Created()
        GIntMaximum_tblVShitei = 4
        TENAOSI.TenatblV_Shitei = New TENAOSI.TenaTBL(4)() {}
        TENAOSI.Str_TenatblV_Shitei_Name = {"", "", "", "", ""}
        TENAOSI.Size_TenatblV_Shitei = New Drawing.Size(4) {}
        Dim f As New FrmSpecificTenaV3()
        f.Show()
        Dim cell = Sub(col As Integer, row As Integer, dbl As Boolean)
                       Dim a As New DataGridViewCellMouseEventArgs(col, row, 1, 1, New MouseEventArgs(MouseButtons.Left, If(dbl, 2, 1), 1, 1, 0))
                       Invoke(f, If(dbl, "DGVShitei_CellMouseDoubleClick", "DGVShitei_CellMouseClick"), f.DGVShitei, a)
                   End Sub
        Dim msg = Dialogs(Sub() cell(1, 1, True),
                          Sub(d)
                              Dim cb = AllControls(d).OfType(Of CheckBox).First(Function(c) c.Text = "C2")
                              cb.CheckState = CheckState.Checked
                              DirectCast(d, FrmShiteiCRLT).ButtonApply.PerformClick()
                          End Sub)
        Assert.DoesNotContain("!", msg)
        Assert.Equal(2, TENAOSI.TenatblV_Shitei(1).Length)
        Assert.Equal(1, TENAOSI.TenatblV_Shitei(1)(1).crltVkind)
        Assert.Equal(2, TENAOSI.TenatblV_Shitei(1)(1).crltNumV)
        Assert.Contains("C2", CStr(f.DGVShitei.Item(1, 1).Value))
        '一覧表示（列5が開く窓）：その行の情報を描く
        TENAOSI.TenatblV_Kanren = CType(TENAOSI.TenatblV_Shitei(1).Clone(), TENAOSI.TenaTBL())
        TENAOSI.TenatblVCnt = 1
        AutoReportWithoutMain()
        Dim v As frmTenav3 = Nothing
        msg = Dialogs(Sub() v = NewChild(Of frmTenav3)())
        Assert.Equal("", msg)
        v.IndexOfShitei = 1
        Assert.Equal("", Dialogs(Sub() v.frmTenav3_Paint(v)))
        Assert.Equal("", Dialogs(Sub() cell(6, 1, False)))
        Assert.Empty(TENAOSI.TenatblV_Shitei(1))
        Assert.DoesNotContain("C2", CStr(f.DGVShitei.Item(1, 1).Value))
        v.Close() : f.Close()
    End Sub

    ' ---------------------------------------------------------------- help

    ''' <summary>
    ''' Help with no guide in the program's folder shows the code's own message; the version shows the
    ''' assembly's file version; the trial's update item keeps the trial message; the support page
    ''' goes to the desktop's opener without an error reaching the user.
    ''' </summary>
    <Fact>
    Public Sub Help_GuideVersionUpdateAndSupportPage()
        Dim m = mdi2020.Instance
        Dim keepPath = gstrAplPath
        Dim dir = IO.Path.Combine(IO.Path.GetTempPath(), "help_noguide")
        IO.Directory.CreateDirectory(dir)
        Try
            gstrAplPath = dir & IO.Path.DirectorySeparatorChar
            Dim msg = Dialogs(Sub() m.menuHelp_Click(Nothing, EventArgs.Empty))
            Assert.Contains("ヘルプ用のファイルが見つかりません", msg)
            msg = Dialogs(Sub() m.menuVER_Click(Nothing, EventArgs.Empty))
            Dim v = FileVersionInfo.GetVersionInfo(GetType(mdi2020).Assembly.Location)
            Assert.Contains("V " & v.FileMajorPart & " . " & v.FileMinorPart, msg)
            msg = Dialogs(Sub() Invoke(m, "menuTryUpdate_Click", Nothing, EventArgs.Empty))
            Assert.Contains("体験版ではこの機能はご利用になれません", msg)
            Dim keepEnvPath = Environment.GetEnvironmentVariable("PATH")
            Environment.SetEnvironmentVariable("PATH", dir) 'no opener here: nothing goes to the network
            Try
                msg = Dialogs(Sub() Invoke(m, "menuSupportWeb_Click", Nothing, EventArgs.Empty))
            Finally
                Environment.SetEnvironmentVariable("PATH", keepEnvPath)
            End Try
            Assert.Equal("", msg)
        Finally
            gstrAplPath = keepPath
        End Try
    End Sub
End Class
