Option Strict Off
Option Explicit On

''' <summary>
''' 行事の簡単設定。行事の名前と時間数、参加するクラスを選ぶと、種類「行事」の選択合同展開ＴＴ授業を
''' 一つ作る。各クラスの行は、クラスと同じ名前の教室、行事と同じ名前の科目（なければ作る）、
''' 担任の先生（先生の担任のクラスがそのクラス）にする。行は 50 まで。
''' </summary>
Public Class frmSetteiWZ3
    Inherits frmPickBase
    ''' <summary>
    ''' Turns the form inputs into one new selection lesson when Commit runs. Load fills the class
    ''' list. Commit validates the picked class numbers, then finds or appends the lesson, appends a
    ''' Sentaku entry with one row per class, and finally recomputes and repaints. Lesson,
    ''' InLesson2020 and Sentaku are grown together with the global counts gintLesson and
    ''' gintSJyugyo, and each keeps one spare slot past its count. Every rejected input returns
    ''' False before any global is touched.
    ''' </summary>
    Friend WithEvents TextName As New REMOVEcrlfTextBox
    Friend WithEvents NumTani As New NumericUpDown
    Friend WithEvents CheckTannin As New CheckBox

    Private Shared _instance As frmSetteiWZ3
    Public Shared ReadOnly Property Instance As frmSetteiWZ3
        Get
            ' The form is reused for the whole process and is rebuilt only after the previous one
            ' has been disposed.
            If _instance Is Nothing OrElse _instance.IsDisposed Then _instance = New frmSetteiWZ3
            Return _instance
        End Get
    End Property

    Public Sub New()
        MyBase.New(True)
        Me.Text = "行事の簡単設定"
        LabelDescription.Text = "行事の名前と時間数を入れ、参加するクラスにチェックをつけて［登録］をクリックしてください"
        ButtonOK.Text = "登録"
        Dim ln As New Label With {.Text = "行事の名前"} : ln.SetBounds(250, 130, 100, 20)
        TextName.SetBounds(250, 152, 100, 24)
        Dim lt As New Label With {.Text = "時間数"} : lt.SetBounds(250, 184, 100, 20)
        ' This maximum also bounds units, which later indexes intNKJH, JName and jFlg from 1 to
        ' units.
        NumTani.SetBounds(250, 206, 60, 24) : NumTani.Minimum = 1 : NumTani.Maximum = Limit_of_TANISU
        CheckTannin.SetBounds(250, 240, 105, 40) : CheckTannin.Text = "担任の先生も入れる" : CheckTannin.Checked = True
        Me.Controls.AddRange(New Control() {ln, TextName, lt, NumTani, CheckTannin})
    End Sub

    Private Sub Me_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The default name is set only when the box is empty, so a name typed earlier survives
        ' reopening the same instance.
        If TextName.Text = "" Then TextName.Text = "行事"
        FillList(gintClass, Function(i) Trim(Class_Renamed(i).strName), Function(i) True)
    End Sub

    Protected Overrides Function Commit() As Boolean
        Dim p = PickedNos()
        Dim sName As String = Trim(TextName.Text)
        If gintClass = 0 Then
            MessageBox.Show(Me, "簡単設定でクラスなどを登録してから使用してください", "クラス未登録", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Return False
        End If
        If sName = "" OrElse p.Count = 0 Then
            MessageBox.Show(Me, "行事の名前と参加するクラスを指定してください", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If
        If p.Count > 50 Then
            MessageBox.Show(Me, "一つの行事に入れられるクラスは５０までです", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If
        ' All three checks come before this line, so a rejected input leaves the counters and
        ' arrays unchanged.
        Dim units As Integer = CInt(NumTani.Value)
        ItteModosi.TesuCNT += 1
        ItteModosi.ItteCount += 1
        gintUpdateFlg = 1
        ' These undo calls and counter steps run before any array grows.
        ItteModosi.sItteL(0) : ItteModosi.sItteS(0)

        ' 行事と同じ名前の科目。なければ作る。
        Dim LL As Integer = 0
        ' Names are compared after trimming, and the first match is used. If nothing matches, LL
        ' stays 0 and a lesson is appended.
        For i As Integer = 1 To gintLesson
            If Trim(Lesson(i).strName) = sName Then LL = i : Exit For
        Next
        If LL = 0 Then
            gintLesson += 1
            ' The array is sized to the count plus one and then initialised, and InLesson2020 is
            ' grown in step with it.
            ReDim Preserve Lesson(gintLesson + 1)
            InitTbLesson(Lesson)
            ReDim Preserve InLesson2020(gintLesson + 1)
            InitTbINand2(InLesson2020)
            LL = gintLesson
            Lesson(LL).intNum = LL
            Lesson(LL).strName = sName : Lesson(LL).strName1 = sName : Lesson(LL).strName2 = sName
            ' The table is cloned so the new lesson does not share gintKihon's array.
            Lesson(LL).iOPT.iNM = CType(gintKihon.iNM.Clone, Integer(,))
        End If

        gintSJyugyo += 1
        ' The spare slot past the new count gets a fresh entry before slot s itself is filled.
        ReDim Preserve Sentaku(gintSJyugyo + 1)
        Sentaku(gintSJyugyo + 1) = New TblAllJYUGYO(True)
        Dim s As Integer = gintSJyugyo
        Sentaku(s) = New TblAllJYUGYO(True)
        With Sentaku(s)
            .intNum = s
            .iOPT = CType(gintKihon.iNM.Clone, Integer(,))
            .strName = sName : .strName1 = sName : .strName2 = sName
            .JName(0) = "行事" : .JName1(0) = "" : .JName2(0) = ""
            .numMAX = units
            For j As Integer = 1 To units
                ' Element j is set as hour j, with both intJnum and intKnum equal to j.
                .intNKJH(j).intHOPT = 30 : .intNKJH(j).intJnum = j : .intNKJH(j).intKnum = j
                .JName(j) = "" : .JName1(j) = "" : .JName2(j) = ""
            Next
            .intCRLTMAX = 0
            For Each c As Integer In p
                Dim x As New Define2.tblCRLT(True)
                x.intC = c : x.intL = LL
                ' The room is the first one whose trimmed name equals the class name. With no
                ' match, intR keeps the value the tblCRLT(True) constructor gave it.
                For r As Integer = 1 To gintRoom
                    If Trim(Room(r).strName) = Trim(Class_Renamed(c).strName) Then x.intR = r : Exit For
                Next
                If CheckTannin.Checked Then
                    For t As Integer = 1 To gintTeach
                        ' The teacher is the first one whose intRoom equals class number c.
                        If Teach(t).intRoom = c Then x.intT = t : Exit For
                    Next
                End If
                ' Marks characters 1 to units of jFlg. For example, units 3 sets the first three
                ' characters to ○.
                For k As Integer = 1 To units : Mid(x.jFlg, k, 1) = "○" : Next
                ' Rows start at 1 because intCRLTMAX was reset to 0 above. The 50 check limits how
                ' far CRLT is filled.
                .intCRLTMAX += 1
                .CRLT(.intCRLTMAX) = x
            Next
        End With
        ' Placement is recomputed before the windows are repainted, so the repaint shows the new
        ' lesson.
        Call sJSSETALL(False)
        Call sfrmPaintALL()
        MessageBox.Show(Me, "「" & sName & "」を選択・合同・展開・ＴＴ授業に登録しました", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Return True
    End Function
End Class
