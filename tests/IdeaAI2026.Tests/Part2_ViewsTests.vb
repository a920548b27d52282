Imports System.Reflection
Imports IdeaAI2026
Imports IdeaAI2026.Define
Imports IdeaAI2026.AIgogo

' Part 2: main window and views (mdi2020 menus, AI list cells, remaining pieces, colours, mark help).
' Everything runs behind the licence check: the tests create mdi2020.Instance and call its menu
' handlers, as Sub Main would after fiRegCheck.
<Collection("IdeaAI2026 UI")>
Public Class Part2_ViewsTests

    Private Shared Sub SmallData()
        gintTeach = 3 : gintClass = 2 : gintRoom = 1 : gintLesson = 1 : gintSJyugyo = 0 : gintJyugyo = 0
        ReDim Teach(gintTeach + 1) : ReDim Class_Renamed(gintClass + 1) : ReDim Room(gintRoom + 1) : ReDim Lesson(gintLesson + 1)
        Teach(1).strName = "佐藤" : Teach(2).strName = "鈴木" : Teach(3).strName = "高橋"
        Class_Renamed(1).strName = "1-1" : Class_Renamed(2).strName = "1-2"
        Room(1).strName = "理科室" : Lesson(1).strName = "理科"
        For k As Integer = 1 To 32 : glngColorTBL(k) = RGB(k, 100, 200) : Next
    End Sub

    <Fact>
    Public Sub MenuColor_AutoColour_GivesEnabledKindsTheColourTableInTurn()
        SmallData()
        Class_Renamed(1).lngColor = 777
        gintTColorFlg = 1 : gintCColorFlg = 0 : gintRColorFlg = 0 : gintLColorFlg = 0 : gintSColorFlg = 0
        mdi2020.Instance.menuColor_Click(mdi2020.Instance.menuColor, EventArgs.Empty)
        frmColor.Instance.AutoColor()
        Assert.Equal(glngColorTBL(1), Teach(1).lngColor)
        Assert.Equal(glngColorTBL(3), Teach(3).lngColor)
        Assert.Equal(777, Class_Renamed(1).lngColor)   ' classes were not switched on
        frmColor.Instance.Close()
    End Sub

    <Fact>
    Public Sub MenuMKHelp_TogglesTheMarkWindowAndItsCheck()
        Dim m As mdi2020 = mdi2020.Instance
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
        Dim n(2) As tblNOKORI
        n(0).intNum = 2
        n(1).Ktype = 0 : n(1).intT = 1 : n(1).intC = 1 : n(1).intR = 1 : n(1).intL = 1 : n(1).intLEN = 2
        n(2).Ktype = 0 : n(2).intT = 2 : n(2).intC = 2 : n(2).intL = 1 : n(2).intLEN = 1
        NOKORI = n
        gintNOKORI = 2 : gintNOKORISJ = 2
        Dim f As frmNOKORI = frmNOKORI.Instance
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
        TenaListCell.GnumSort(r)
        Assert.Equal(mark, r)
    End Sub

    <Fact>
    Public Sub ListRowName_NamesEachPlaceOfASharedRoom()
        SmallData()
        Room(1).intLEN = 2
        Dim v(2, 2) As Integer
        v(0, 0) = 2 : v(1, 1) = 1 : v(2, 1) = 1 : v(1, 2) = 1 : v(2, 2) = 2
        Assert.Equal("理科室(2)", TenaListCell.ListRowName(2, 2, v))
        Assert.Equal("", TenaListCell.ListRowName(0, 4, v))   ' past the last teacher
    End Sub

    <Fact>
    Public Sub EveryMainMenuItemReachesAHandler()
        Dim m As mdi2020 = mdi2020.Instance
        ' The key of the Click event in the item's event list (EventClick in .NET, ClickEvent in Mono)
        Dim keyField As FieldInfo = If(GetType(ToolStripItem).GetField("EventClick", BindingFlags.NonPublic Or BindingFlags.Static),
                                       GetType(ToolStripItem).GetField("ClickEvent", BindingFlags.NonPublic Or BindingFlags.Static))
        Dim eventsProp As PropertyInfo = GetType(System.ComponentModel.Component).GetProperty("Events", BindingFlags.NonPublic Or BindingFlags.Instance)
        Dim missing As New List(Of String)
        Dim seen As Integer = 0
        For Each fi As FieldInfo In GetType(mdi2020).GetFields(BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic)
            If fi.FieldType IsNot GetType(ToolStripMenuItem) Then Continue For
            Dim item As ToolStripMenuItem = TryCast(fi.GetValue(m), ToolStripMenuItem)
            If item Is Nothing OrElse item.HasDropDownItems OrElse item.Text = "-" Then Continue For
            Dim list As System.ComponentModel.EventHandlerList = CType(eventsProp.GetValue(item), System.ComponentModel.EventHandlerList)
            seen += 1
            If list(keyField.GetValue(Nothing)) Is Nothing Then missing.Add(fi.Name)
        Next
        Assert.True(seen > 100)
        Assert.Empty(missing)
    End Sub
End Class
