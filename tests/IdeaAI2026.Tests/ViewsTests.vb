Imports System.Reflection
Imports IdeaAI2026
Imports IdeaAI2026.Define
Imports IdeaAI2026.AIgogo

' Main window and views (mdi2020 menus, AI list cells, remaining pieces, colours, mark help).
' Everything runs behind the licence check: the tests create mdi2020.Instance and call its menu
' handlers, as Sub Main would after fiRegCheck.
<Collection("IdeaAI2026 UI")>
Public Class ViewsTests

    Private Shared Sub SmallData()
        ' Three teachers, two classes, one room and one lesson, with no lessons or electives, so
        ' each view test starts from the same small, known data.
        gintTeach = 3 : gintClass = 2 : gintRoom = 1 : gintLesson = 1 : gintSJyugyo = 0 : gintJyugyo = 0
        ' Each array is sized to its count plus one: index 0 stays unused and 1..count hold the
        ' items, with one spare slot at the end.
        ReDim Teach(gintTeach + 1) : ReDim Class_Renamed(gintClass + 1) : ReDim Room(gintRoom + 1) : ReDim Lesson(gintLesson + 1)
        Teach(1).strName = "佐藤" : Teach(2).strName = "鈴木" : Teach(3).strName = "高橋"
        Class_Renamed(1).strName = "1-1" : Class_Renamed(2).strName = "1-2"
        Room(1).strName = "理科室" : Lesson(1).strName = "理科"
        ' Each of the 32 colour-table entries gets a different value, so an assertion can tell
        ' which entry went to which item.
        For k As Integer = 1 To 32 : glngColorTBL(k) = RGB(k, 100, 200) : Next
    End Sub

    <Fact>
    Public Sub MenuColor_AutoColour_GivesEnabledKindsTheColourTableInTurn()
        SmallData()
        ' 777 is a marker value: it shows that the auto-colouring left the classes alone.
        Class_Renamed(1).lngColor = 777
        ' Only the teacher flag is switched on, so only teachers should take colours from the
        ' table.
        gintTColorFlg = 1 : gintCColorFlg = 0 : gintRColorFlg = 0 : gintLColorFlg = 0 : gintSColorFlg = 0
        ' The menu handler runs first, as a user's click would, so the colour window exists before
        ' AutoColor is called on its instance.
        mdi2020.Instance.menuColor_Click(mdi2020.Instance.menuColor, EventArgs.Empty)
        frmColor.Instance.AutoColor()
        ' Teacher i is expected to get table entry i: teacher 1 gets entry 1 and teacher 3 gets
        ' entry 3.
        Assert.Equal(glngColorTBL(1), Teach(1).lngColor)
        Assert.Equal(glngColorTBL(3), Teach(3).lngColor)
        Assert.Equal(777, Class_Renamed(1).lngColor)   ' classes were not switched on
        frmColor.Instance.Close()
    End Sub

    <Fact>
    Public Sub MenuMKHelp_TogglesTheMarkWindowAndItsCheck()
        Dim m As mdi2020 = mdi2020.Instance
        ' The window is shared between tests, so the check mark is cleared first and the two
        ' clicks below always go off then on.
        m.menuMKHelp.Checked = False
        m.menuMKHelp_Click(m.menuMKHelp, EventArgs.Empty)
        Assert.True(m.menuMKHelp.Checked)
        Assert.True(frmMark.Instance.Visible)
        m.menuMKHelp_Click(m.menuMKHelp, EventArgs.Empty)
        Assert.False(m.menuMKHelp.Checked)
    End Sub

    <Fact>
    Public Sub RemainingPieces_ListsEveryUnplacedPiece()
        SmallData()
        ' Slot 0 holds the count of remaining pieces in intNum, and slots 1 and 2 hold the pieces.
        Dim n(2) As tblNOKORI
        n(0).intNum = 2
        n(1).Ktype = 0 : n(1).intT = 1 : n(1).intC = 1 : n(1).intR = 1 : n(1).intL = 1 : n(1).intLEN = 2
        ' The second piece has no room (intR stays 0), so the list must also show a piece that has
        ' no room.
        n(2).Ktype = 0 : n(2).intT = 2 : n(2).intC = 2 : n(2).intL = 1 : n(2).intLEN = 1
        NOKORI = n
        ' Both remaining-piece counters are set to 2 to match the array.
        gintNOKORI = 2 : gintNOKORISJ = 2
        Dim f As frmNOKORI = frmNOKORI.Instance
        ' The double-click handler fills the grid from NOKORI. The assertions expect the teacher's
        ' name in column 3 and the class name in column 4.
        f.frmNOKORI_DoubleClick(f, EventArgs.Empty)
        Assert.Equal(2, f.grdNokori.Rows.Count)
        Assert.Equal("佐藤", CStr(f.grdNokori.Rows(0).Cells(3).Value))
        Assert.Equal("1-2", CStr(f.grdNokori.Rows(1).Cells(4).Value))
        Assert.Contains("2", f.lblCount.Text)
        f.Close()
    End Sub

    <Theory>
    <InlineData(10, 2)>
    <InlineData(12, 58)>
    <InlineData(20, 6)>
    <InlineData(33, 59)>
    <InlineData(41, 60)>
    <InlineData(99, 49)>
    <InlineData(5, 5)>
    Public Sub ListMark_FollowsTheLessonCode(code As Integer, mark As Integer)
        Dim r As Integer = code
        ' GnumSort takes its argument ByRef and rewrites the lesson code into the list mark. The
        ' last case shows that code 5 comes back unchanged.
        TenaListCell.GnumSort(r)
        Assert.Equal(mark, r)
    End Sub

    <Fact>
    Public Sub ListRowName_NamesEachPlaceOfASharedRoom()
        SmallData()
        ' intLEN 2 gives room 1 two places, so the list has a row for each place.
        Room(1).intLEN = 2
        Dim v(2, 2) As Integer
        ' v is the row table that ListRowName reads. v(0,0) holds 2, and the other cells say which
        ' item and which place each row stands for.
        v(0, 0) = 2 : v(1, 1) = 1 : v(2, 1) = 1 : v(1, 2) = 1 : v(2, 2) = 2
        ' Row 2 of kind 2 is expected to read "理科室(2)": the room's name followed by the number of
        ' its place.
        Assert.Equal("理科室(2)", TenaListCell.ListRowName(2, 2, v))
        ' With only three teachers, row 4 of kind 0 lies past the last one, and the expected name
        ' is empty.
        Assert.Equal("", TenaListCell.ListRowName(0, 4, v))   ' past the last teacher
    End Sub

    <Fact>
    Public Sub EveryMainMenuItemReachesAHandler()
        Dim m As mdi2020 = mdi2020.Instance
        ' The key of the Click event in the item's event list (EventClick in .NET, ClickEvent in Mono)
        Dim keyField As FieldInfo = If(GetType(ToolStripItem).GetField("EventClick", BindingFlags.NonPublic Or BindingFlags.Static),
                                       GetType(ToolStripItem).GetField("ClickEvent", BindingFlags.NonPublic Or BindingFlags.Static))
        ' Component.Events is protected, so it is read through reflection to get at each item's
        ' handler list.
        Dim eventsProp As PropertyInfo = GetType(System.ComponentModel.Component).GetProperty("Events", BindingFlags.NonPublic Or BindingFlags.Instance)
        Dim missing As New List(Of String)
        Dim seen As Integer = 0
        ' Every instance field of the main window whose declared type is ToolStripMenuItem is
        ' checked.
        For Each fi As FieldInfo In GetType(mdi2020).GetFields(BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic)
            If fi.FieldType IsNot GetType(ToolStripMenuItem) Then Continue For
            Dim item As ToolStripMenuItem = TryCast(fi.GetValue(m), ToolStripMenuItem)
            ' Items that open a submenu and separator items ("-") are not meant to run a handler,
            ' so they are skipped.
            If item Is Nothing OrElse item.HasDropDownItems OrElse item.Text = "-" Then Continue For
            Dim list As System.ComponentModel.EventHandlerList = CType(eventsProp.GetValue(item), System.ComponentModel.EventHandlerList)
            seen += 1
            ' The handler list's indexer returns Nothing when no delegate is stored under the
            ' Click key.
            If list(keyField.GetValue(Nothing)) Is Nothing Then missing.Add(fi.Name)
        Next
        ' Requiring more than 100 items checked stops the test from passing with an empty missing
        ' list when the reflection finds nothing.
        Assert.True(seen > 100)
        Assert.Empty(missing)
    End Sub

    ''' <summary>
    ''' ウィンドウの重ねて表示とアイコンの整列（並べて表示と Ctrl+W は、Mono では隠れたメインウインドウの子を数えないので、ここでは確かめられない）
    ''' </summary>
    <Fact>
    Public Sub WindowMenu_CascadeAndArrangeIcons()
        Dim m As mdi2020 = mdi2020.Instance
        ' Two MDI children of the main window give the window menu something to arrange.
        Dim a As New Form With {.MdiParent = m, .Text = "A"}, b As New Form With {.MdiParent = m, .Text = "B"}
        a.Show() : b.Show()
        m._windowitem_0.PerformClick()                                   ' 重ねて表示
        ' After a cascade, the second child is expected to sit both right of and below the first.
        Assert.True(b.Left > a.Left AndAlso b.Top > a.Top, "cascade")
        ' Both children are minimised so that arranging icons has icons to line up.
        a.WindowState = FormWindowState.Minimized : b.WindowState = FormWindowState.Minimized
        m._windowitem_2.PerformClick()                                   ' アイコンの整列
        ' Arranged icons are expected in one row: the same top and different left positions.
        Assert.Equal(a.Top, b.Top)
        Assert.NotEqual(a.Left, b.Left)
        a.Close() : b.Close()
    End Sub

    ''' <summary>
    ''' 一覧のタイル表示（先生・クラス・教室・科目, menuTAIRUT/C/R/L）：他の処理が使うのと同じウインドウ（Instance）を開き、
    ''' その種類のすべてに表示の印（iLock の一の位 1）を付ける
    ''' </summary>
    <Fact>
    Public Sub TileViews_OpenTheWindowTheOtherJobsUseWithAllItemsShown()
        ' Make builds the shared test timetable, which sets the teacher, class, room and lesson
        ' counts that the loop below walks.
        TestTimetable.Make()
        Dim m As mdi2020 = mdi2020.Instance
        ' the default instance (frmClassA.Show()) stands ready too: its constructor would show the main window
        Dim myForms = GetType(IdeaAI2026.My.MyProject).GetProperty("Forms", BF).GetValue(Nothing)
        ' The object that Bare returns is stored in the My.Forms field m_frmClassA. The summary
        ' above explains that a constructor run here would show the main window.
        SetF(myForms, "m_frmClassA", Bare(GetType(frmClassA)))
        ' Each tuple gives a window type, the tile-menu handler that opens it, a reader for an
        ' item's iLock, and how many items of that kind there are.
        Dim views As New List(Of Tuple(Of Type, Action, Func(Of Integer, Integer), Integer)) From {
            Tuple.Create(GetType(frmTeachA), CType(Sub() m.menuTAIRUT_Click(Nothing, EventArgs.Empty), Action), CType(Function(i) Teach(i).iLock, Func(Of Integer, Integer)), gintTeach),
            Tuple.Create(GetType(frmClassA), CType(Sub() m.menuTAIRUC_Click(Nothing, EventArgs.Empty), Action), CType(Function(i) Class_Renamed(i).iLock, Func(Of Integer, Integer)), gintClass),
            Tuple.Create(GetType(frmRoomA), CType(Sub() m.menuTAIRUR_Click(Nothing, EventArgs.Empty), Action), CType(Function(i) Room(i).iLock, Func(Of Integer, Integer)), gintRoom),
            Tuple.Create(GetType(frmLessonA), CType(Sub() m.menuTAIRUL_Click(Nothing, EventArgs.Empty), Action), CType(Function(i) Lesson(i).iLock, Func(Of Integer, Integer)), gintLesson)}
        For Each v In views
            Dim f = Bare(v.Item1)
            ' SetInstance receives the new window, so the handler shows this window rather than
            ' making another.
            SetInstance(f)
            v.Item2.Invoke()
            Assert.True(f.Visible, v.Item1.Name & " not shown")
            For i As Integer = 1 To v.Item4
                ' The units digit of iLock must be 1 for every item, which is the mark for
                ' "shown".
                Assert.Equal(1, v.Item3(i) Mod 10)
            Next
            f.Close()
        Next
    End Sub

    ''' <summary>
    ''' 提案の表示（frmTeianV）：提案にかかわる先生・科目・クラス・教室（TenatblV_Kanren）を1枚ずつタイルにし、拡大で大きくする
    ''' </summary>
    <Fact>
    Public Sub ProposalView_ATileForEachRelatedItemAndZoom()
        TestTimetable.Make()
        ' kinds(0..3) fill slots 1..4 in the same order as the tile array below.
        Dim kinds = {4, 3, 1, 2}                                          ' 先生, 科目, クラス, 教室 as frmTEIAN lists them
        ' Slot 0 is unused, and slots 1..4 hold the four related items, each with item number 1.
        ReDim TENAOSI.TenatblV_Kanren(4)
        For s As Integer = 1 To 4
            TENAOSI.TenatblV_Kanren(s).crltVkind = kinds(s - 1) : TENAOSI.TenatblV_Kanren(s).crltNumV = 1
        Next
        TENAOSI.TenatblVCnt = 4
        Dim f = NewChild(Of frmTeianV)()                                  ' its constructor shows the main window
        ' The tiles are read in the order of kinds: Picture3 for the teacher, Picture4 for the
        ' subject, Picture1 for the class and Picture2 for the room.
        Dim tiles = {f.Picture3(1), f.Picture4(1), f.Picture1(1), f.Picture2(1)}
        Assert.All(tiles, Sub(p) Assert.True(p IsNot Nothing AndAlso f.Controls.Contains(p)))
        ' Four distinct locations show that no two tiles were placed on top of each other.
        Assert.Equal(4, tiles.Select(Function(p) p.Location).Distinct().Count())
        Dim w As Integer = f.Picture3(1).Width
        ' Comm3Click(2) enlarges the tiles. Comm3Click(3) must then bring the width back to
        ' exactly w, so one zoom-in and one zoom-out cancel out.
        f.Comm3Click(2)                                                   ' 拡大
        Assert.True(f.Picture3(1).Width > w)
        f.Comm3Click(3)                                                   ' 縮小
        Assert.Equal(w, f.Picture3(1).Width)
        f.Close()
    End Sub

    ''' <summary>
    ''' 関連情報表示（frmJohoV）：先生・科目・クラス・教室が1枚ずつタイルになる。先生が科目より多くても、最後の先生のタイルが出る
    ''' </summary>
    <Fact>
    Public Sub RelatedInfoView_ATileForEachRelatedItem()
        TestTimetable.Make()
        ' Teacher 4 is asked for while there are only two subjects. This checks that the teacher
        ' tile's index does not depend on the subject count.
        gintLesson = 2                                                    ' 4 teachers, 2 subjects
        Dim kinds = {4, 3, 1, 2}                                          ' 先生, 科目, クラス, 教室 as pop1Kanren lists them
        Dim nums = {4, 2, 1, 1}
        ' Six slots (0..5) are made, and slots 1..4 are used.
        TENAOSI.TenatblVI = New TENAOSI.TenaTBL(5) {}
        For s As Integer = 1 To 4
            TENAOSI.TenatblVI(s).crltVkind = kinds(s - 1) : TENAOSI.TenatblVI(s).crltNumV = nums(s - 1)
        Next
        TENAOSI.TenatblVICnt = 4
        Dim f = NewChild(Of frmJohoV)()
        ' The tiles are made by the paint handler, so it is called directly before the tiles are
        ' looked up.
        f.frmJohoV_Paint(f)
        ' Each tile array is indexed by its item number from nums, so Picture3(4) is the tile of
        ' teacher 4.
        Dim tiles = {f.Picture3(4), f.Picture4(2), f.Picture1(1), f.Picture2(1)}
        Assert.All(tiles, Sub(p) Assert.True(p IsNot Nothing AndAlso f.Controls.Contains(p)))
        f.Close()
    End Sub

    Private Shared Sub RightClick(ByVal c As Control, ByVal x As Integer, ByVal y As Integer)
        Dim e As New MouseEventArgs(MouseButtons.Right, 1, x, y, 0)
        ' The protected OnMouseDown and OnMouseUp are both raised with the same right-button
        ' arguments, as a real click produces them in that order.
        Invoke(c, "OnMouseDown", e) : Invoke(c, "OnMouseUp", e)
    End Sub

    ''' <summary>作った時間割でＡＩ一覧表示（先生の一覧）を開き、先生 t の授業 jj の置かれた駒（確定でない）を右クリックする</summary>
    Private Shared Function RightClickPiece(ByVal t As Integer, ByVal jj As Integer) As frmTenall2
        Dim m As mdi2020 = MainShown()
        TestTimetable.Make() : TestTimetable.Create()
        ' Mode 2 and subMenuSET put the menus in the state a finished timetable leaves them in.
        gintModeFLG = 2 : subMenuSET() : m.MainMenu1.Enabled = True      ' the menus as a made timetable leaves them
        frmTenall2.Instance.Dispose()                                     ' the list opens anew (other tests leave a bare one)
        m.menuITIRAN0.PerformClick()                                      ' ＡＩ一覧表示
        Dim f As frmTenall2 = frmTenall2.Instance
        f._Option1_0.PerformClick()                                       ' 先生
        Application.DoEvents()
        ' The loop walks the list columns 1..Narabi. intNarabiD and intNarabiH give each column's
        ' day and hour.
        For n As Integer = 1 To Narabi
            Dim c = InTeach2020(t).DDHH(intNarabiD(n))(intNarabiH(n)).IntNKJH_AR(1)
            ' intHOPT 10 marks a piece that is placed but not fixed. The menu test below expects
            ' 20 after it is fixed.
            If c.intNum = jj AndAlso c.intHOPT = 10 Then
                ' x and y aim at the middle of the cell: for example, with n = Xstart the click
                ' lands at 1.5·Xdiff, the centre of the first column after the one-cell header.
                ' The row works the same way.
                RightClick(f.Pic1, CInt((n - f.Xstart + 1.5) * f.Xdiff), CInt((t - f.Ystart + 1.5) * f.Ydiff))
                Return f
            End If
        Next
        ' This is reached only when teacher t has no unfixed piece of lesson jj anywhere in the
        ' list.
        Throw New InvalidOperationException("no placed piece")
    End Function

    ''' <summary>
    ''' 置かれた駒の右クリック：ＡＩ一覧表示でも補助一覧表示（Command11）でも駒のメニュー（PopITIRAN）が開き、その項目（確定-通常）が効く
    ''' </summary>
    <Fact>
    Public Sub ListViews_RightClickOnAPlacedPiece_OpensThePieceMenu()
        Dim m As mdi2020 = mdi2020.Instance
        Dim f = RightClickPiece(2, 2)
        Assert.True(m.PopITIRAN.Visible)
        ' The right-click records the chosen piece in TeMigi. sKnum is its piece number within the
        ' lesson.
        Dim k = TENAOSI.TeMigi.sKnum
        m.pop1TuKaku.PerformClick()                                       ' 確定-通常
        ' 確定-通常 is expected to turn the piece's intHOPT from 10 into 20.
        Assert.Equal(20, CInt(JUGYO(2).intNKJH(k).intHOPT))
        ' Command11_Click is not public, so it is called through the Invoke helper.
        Invoke(f, "Command11_Click", f.Command11, EventArgs.Empty)        ' 補助一覧表示（製品版のボタン）
        Dim v As frmTenav2 = frmTenav2.Instance
        Assert.True(v.Visible AndAlso v.Xdiff > 0)
        v._Option1_0.PerformClick()                                       ' 先生
        Dim t = v.Ystart                                                  ' the first teacher row shown
        ' Enumerable.Range takes a start and a count, so this searches columns Xstart through
        ' Xstart+XMAX-1 for the first unfixed piece in that teacher's row.
        Dim p = Enumerable.Range(v.Xstart, v.XMAX).First(Function(n) InTeach2020(t).DDHH(intNarabiD(n))(intNarabiH(n)).IntNKJH_AR(1).intHOPT = 10)
        ' y = 1.5·Ydiff is the middle of the first data row, which shows teacher Ystart.
        RightClick(v.Pic1, CInt((p - v.Xstart + 1.5) * v.Xdiff), CInt(1.5 * v.Ydiff))
        Assert.True(m.PopITIRAN.Visible)
        Assert.Equal(t, TENAOSI.TeMigi.sTT)
        m.PopITIRAN.Close()
        v.Close() : f.Close()
        m.Visible = False                                                 ' the other tests start with the main window hidden
    End Sub

    ''' <summary>
    ''' 関連情報表示を一覧形式で（製品版のオプション gintSPv3 = 1 の frmTenav3）：置かれた駒の右クリックで駒のメニュー（PopITIRANK）が開く
    ''' </summary>
    <Fact>
    Public Sub RelatedList_RightClickOnAPlacedPiece_OpensThePieceMenu()
        Dim m As mdi2020 = mdi2020.Instance
        Dim f = RightClickPiece(2, 2)
        ' gintSPv3 = 1 makes 関連情報表示 open the list form frmTenav3. It is reset at the end because
        ' the flag is shared with other tests.
        gintSPv3 = 1
        m.pop1Kanren.PerformClick()                                       ' 関連情報表示
        m.PopITIRAN.Close()
        ' Single also checks that exactly one such window is open.
        Dim v = Application.OpenForms.OfType(Of frmTenav3)().Single()
        ' r is the index of teacher 2's row in the window's own row table.
        Dim r = Array.FindIndex(v.Tenav3tblVI, Function(t) t.crltVkind = 4 AndAlso t.crltNumV = 2)    ' the row of teacher 2
        Dim p = Enumerable.Range(v.Xstart, v.XMAX).First(Function(n) InTeach2020(2).DDHH(intNarabiD(n))(intNarabiH(n)).IntNKJH_AR(1).intHOPT = 10)
        RightClick(v.Pic1, CInt((p - v.Xstart + 1.5) * v.Xdiff), CInt((r - v.Ystart + 1.5) * v.Ydiff))
        Assert.True(m.PopITIRANK.Visible)
        Assert.Equal(2, TENAOSI.TeMigi.sTT)
        m.PopITIRANK.Close()
        v.Close() : f.Close()
        gintSPv3 = 0
        m.Visible = False                                                 ' the other tests start with the main window hidden
    End Sub

    ''' <summary>
    ''' 関連情報表示（frmTenav3）：科目の行の駒を別の科目の行へドラッグして「変更しますか」に「はい」と答えると、その授業の科目が変わり教室はそのまま
    ''' </summary>
    <Fact>
    Public Sub RelatedList_DragAPieceOntoAnotherSubjectRow_ChangesTheSubject()
        Dim m As mdi2020 = mdi2020.Instance
        Dim f = RightClickPiece(2, 2)
        gintDAME = 0                                                      ' as the creation's menu (TENAOSINEXT) leaves it
        gintSPv3 = 1
        m.pop1Kanren.PerformClick()                                       ' 関連情報表示
        m.PopITIRAN.Close()
        Dim v = Application.OpenForms.OfType(Of frmTenav3)().Single()
        ' The rows are replaced by two subject rows: row 1 for L2 and row 2 for L1.
        v.Tenav3tblVI = New TENAOSI.TenaTBL(2) {}                         ' the rows as 表示設定 leaves them: subjects L2 and L1
        v.Tenav3tblVI(1).crltVkind = 3 : v.Tenav3tblVI(1).crltNumV = 2
        v.Tenav3tblVI(2).crltVkind = 3 : v.Tenav3tblVI(2).crltNumV = 1
        ' The row count is private, so SetF writes it. The resize handler then lays the rows out
        ' again.
        SetF(v, "Tenav3tblVICnt", 2)
        Invoke(v, "frmTenav3_Resize", v, EventArgs.Empty)
        ' The column chosen holds an unfixed piece of lesson 2 in subject 2's row.
        Dim p = Enumerable.Range(v.Xstart, v.XMAX).First(Function(n) InLesson2020(2).DDHH(intNarabiD(n))(intNarabiH(n)).IntNKJH_AR(1).intNum = 2 AndAlso InLesson2020(2).DDHH(intNarabiD(n))(intNarabiH(n)).IntNKJH_AR(1).intHOPT = 10)
        Dim x = CInt((p - v.Xstart + 1.5) * v.Xdiff)
        ' If Ystart is 1, the press lands at 1.5·Ydiff in L2's row, and the release below lands at
        ' 2.5·Ydiff in L1's row.
        Invoke(v.Pic1, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, x, CInt((2 - v.Ystart + 0.5) * v.Ydiff), 0))   ' the piece on L2's row
        ' Answerer answers the 変更しますか？ question with Yes while the drop is handled.
        Using New Answerer(button:=DialogResult.Yes)                      ' 変更しますか？ → はい
            Invoke(v.Pic1, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, x, CInt((3 - v.Ystart + 0.5) * v.Ydiff), 0))   ' dropped on L1's row
        End Using
        Assert.Equal(1, JUGYO(2).CRLT(0).intL)
        Assert.Equal(1, JUGYO(2).CRLT(0).intR)                            ' the room stays R1
        v.Close() : f.Close()
        gintSPv3 = 0
        m.Visible = False
    End Sub

    ''' <summary>
    ''' 駒書き換え（製品版の右クリック項目 pop1Kakikae）：通常授業の駒では、その授業（JUGYO）の教室と先生が変わる
    ''' </summary>
    <Fact>
    Public Sub RewritePiece_OnALesson_ChangesThatLessonsRoomAndTeacher()
        Dim m As mdi2020 = mdi2020.Instance
        Dim f = RightClickPiece(1, 1)
        ' Closing with the ItemClicked reason lets the popup close as if one of its items had been
        ' chosen.
        m.PopITIRAN.Close(ToolStripDropDownCloseReason.ItemClicked)
        ' FormWatch polls the open forms every 150 ms. Once the rewrite dialog is visible, it
        ' picks combo indexes 1 and 2 (R2 and T3) and presses OK.
        Using New FormWatch(150, Sub(x)
                                     Dim k = TryCast(x, frmKMKakikae)
                                     If k Is Nothing OrElse Not k.Visible Then Exit Sub
                                     k.cmb(1).SelectedIndex = 1 : k.cmb(3).SelectedIndex = 2   ' R2, T3
                                     k.ButtonOK.PerformClick()
                                 End Sub)
            m.pop1Kakikae_Click(m.pop1Kakikae, EventArgs.Empty)
        End Using
        Assert.Equal(2, JUGYO(1).CRLT(0).intR)
        Assert.Equal(3, JUGYO(1).CRLT(0).intT)
        ' The elective's own room on CRLT(1) must stay 3, so the rewrite changes only the normal
        ' lesson.
        Assert.Equal(3, Sentaku(1).CRLT(1).intR)                          ' the elective keeps its room
        f.Close()
        m.Visible = False                                                 ' the other tests start with the main window hidden
    End Sub

    ''' <summary>A whole row copied by its header keeps its fields in their columns; pasted lines longer than the first,
    ''' near the grid's right edge, are cut at its last column in each paste mode.</summary>
    <Fact>
    Public Sub Grid_RowCopyAndLongerPastedLines_LandInTheirColumns()
        Using f As New Form, g As New DBDataGridView
            g.Columns.Add("a", "A") : g.Columns.Add(New DataGridViewCheckBoxColumn With {.HeaderText = "CB"}) : g.Columns.Add("c", "C")
            g.RowCount = 3
            g(0, 0).Value = "x" : g(1, 0).Value = True : g(2, 0).Value = "z"
            f.Controls.Add(g) : f.Show()
            g.ClearSelection() : g.Rows(0).Selected = True
            ' The expected text begins with the row header's empty field, then gives one field per
            ' column, joined by tabs.
            Assert.Equal(vbTab & "x" & vbTab & "CB" & vbTab & "z", g.GetClipboardContent().GetText())   ' the row header's field comes first
        End Using
        ' gintUpdateFlg is shared state, so it is saved here and restored after the pastes.
        Dim upd = gintUpdateFlg
        For mode As Integer = 1 To 3
            Using f As New Form, g As New DBDataGridView With {.ColumnCount = 9, .RowCount = 4}
                f.Controls.Add(g) : f.Show()
                ' Pasting starts at column 7 of 9 (indexes 0..8), so only two columns are left to
                ' the right.
                g.ClearSelection() : g.CurrentCell = g(7, 0) : g(7, 0).Selected = True
                ' The first pasted line has one field and the second has three, so the second line
                ' is longer than the first.
                Clipboard.SetText("a" & vbCrLf & "b,c,d")
                g.PasteData(mode)
                ' "a" lands in (7,0). "b" and "c" fill columns 7 and 8 of row 1, and "d" falls
                ' past the last column and is dropped, in every paste mode.
                Assert.Equal("a,b,c", String.Join(",", g(7, 0).Value, g(7, 1).Value, g(8, 1).Value))
                ' Pasting must be false again once PasteData returns.
                Assert.False(g.Pasting)
            End Using
        Next
        gintUpdateFlg = upd
    End Sub

    ''' <summary>Splitting a block of two periods off a lesson numbers the blocks after it down by one.</summary>
    <Fact>
    Public Sub SplitBlock_OfTwoPeriods_RenumbersTheLaterBlocksByOne()
        SmallData()
        ' JUGYO gets a third slot so there is room for the lesson the split creates.
        gintJyugyo = 1 : ReDim JUGYO(2)
        For i = 0 To 2 : JUGYO(i) = New TblAllJYUGYO(True) : Next
        With JUGYO(1)
            .CRLT(0).intC = 1 : .CRLT(0).intL = 1 : .CRLT(0).intT = 1 : .CRLT(0).intR = 1
            .numMAX = 5
            ' Block numbers by piece: pieces 1 and 2 are block 1, pieces 3 and 4 are block 2, and
            ' piece 5 is block 3.
            For j = 1 To 5 : .intNKJH(j).intJnum = {0, 1, 1, 2, 2, 3}(j) : .intNKJH(j).intKnum = j : Next
        End With
        Dim jj = 1, jn = 2
        ' Splitting block 2 returns 0. Its two pieces go to the new lesson JUGYO(2), whose numMAX
        ' becomes 2.
        Assert.Equal(0, MainAndSub.fJSplit(jj, jn))
        ' The lesson keeps block 1, and its old block 3 is renumbered to block 2.
        Assert.Equal("1,1,2", String.Join(",", JUGYO(1).intNKJH(1).intJnum, JUGYO(1).intNKJH(2).intJnum, JUGYO(1).intNKJH(3).intJnum))
        Assert.Equal(2, JUGYO(2).numMAX)
    End Sub

    ''' <summary>
    ''' 横方向のホイール（チルト）：ＡＩ一覧表示・補助一覧表示・関連情報表示の横スクロールバーは、1 ノッチ（120）より小さい
    ''' 右向きの量（+40）でも右へ、左向き（-40）では左へ動く
    ''' </summary>
    <Fact>
    Public Sub TiltWheel_ASmallTurn_ScrollsTheListsItsWay()
        For Each f As Form In {Bare(Of frmTenall2)(), Bare(Of frmTenav2)(), Bare(Of frmTenav3)()}
            ' The wheel amount is the high word of WParam: +40 and -40 here, both less than one
            ' notch of 120. Starting from 50, the scroll bar is expected at 60 for the right turn
            ' and 40 for the left one.
            For Each turn In {New With {.WParam = &H280000L, .Value = 60}, New With {.WParam = &HFFD80000L, .Value = 40}}
                Using hb As New HScrollBar With {.Maximum = 200, .LargeChange = 10, .Value = 50}
                    ' FireHScroll is called late-bound through CObj, so each of the three form
                    ' types is reached by the same line.
                    CObj(f).FireHScroll(New IntPtr(turn.WParam), IntPtr.Zero, hb)
                    Assert.True(turn.Value = hb.Value, f.GetType().Name & " &H" & Hex(turn.WParam) & ": " & hb.Value)
                End Using
            Next
            f.Dispose()
        Next
    End Sub
End Class
