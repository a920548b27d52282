Option Strict Off
Option Explicit On

Imports System.Reflection

''' <summary>
''' What the UI tests share: reaching members by name, building the program's forms without the
''' constructors that show the main window (showing it runs Sub Main and its licence check, and the
''' tests start behind that check), and answering the dialogs a code path opens.
''' </summary>
Friend Module TestForms

    Public Const BF As BindingFlags = BindingFlags.Instance Or BindingFlags.Static Or BindingFlags.NonPublic Or BindingFlags.Public

    ''' <summary>Runs the method of that name, declared on the object's type or on one of its base types.</summary>
    Public Function Invoke(ByVal o As Object, ByVal name As String, ParamArray args() As Object) As Object
        Dim t As Type = o.GetType()
        Do While t IsNot Nothing
            Dim m As MethodInfo = t.GetMethod(name, BF Or BindingFlags.DeclaredOnly)
            If m IsNot Nothing Then Return m.Invoke(o, args)
            t = t.BaseType
        Loop
        Throw New MissingMethodException(name)
    End Function

    Public Function GetF(ByVal o As Object, ByVal name As String) As Object
        Return o.GetType().GetField(name, BF).GetValue(o)
    End Function

    Public Sub SetF(ByVal o As Object, ByVal name As String, ByVal v As Object)
        o.GetType().GetField(name, BF).SetValue(o, v)
    End Sub

    Public Function AllControls(ByVal c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) {x}.Concat(AllControls(x)))
    End Function

    ''' <summary>A form as its constructor builds it (InitializeComponent), without the constructor's MdiParent and mdi2020.Instance.Show().</summary>
    Public Function Bare(ByVal t As Type) As Form
        Dim o = CType(Runtime.Serialization.FormatterServices.GetUninitializedObject(t), Form)
        GetType(Form).GetConstructor(Type.EmptyTypes).Invoke(o, Nothing)
        Invoke(o, "InitializeComponent")
        Return o
    End Function

    Public Function Bare(Of T As Form)() As T
        Return CType(Bare(GetType(T)), T)
    End Function

    ''' <summary>Puts the form in place as its type's Instance, where the menus find it.</summary>
    Public Sub SetInstance(ByVal f As Form)
        f.GetType().GetField("_instance", BF).SetValue(Nothing, f)
    End Sub

    ''' <summary>
    ''' A bare form shown top-level, its Load run as the constructor's Handles MyBase.Load would run it
    ''' (built only where <paramref name="show"/> is False). <paramref name="fix"/> sets the field initialisers
    ''' the skipped constructor would have run; <paramref name="instance"/> puts the form in place as Instance
    ''' before it is shown; <paramref name="load"/> names the Load handler where it is not TypeName_Load.
    ''' </summary>
    Public Function NewChild(Of T As Form)(Optional ByVal fix As Action(Of T) = Nothing, Optional ByVal show As Boolean = True,
                                          Optional ByVal load As String = Nothing, Optional ByVal instance As Boolean = False) As T
        Dim o As T = Bare(Of T)()
        If fix IsNot Nothing Then fix(o)
        If instance Then SetInstance(o)
        If Not show Then Return o
        o.Show()
        Invoke(o, If(load, GetType(T).Name & "_Load"), o, EventArgs.Empty)
        Return o
    End Function

    ''' <summary>frmsinki (new timetable, basic settings) as its menus open it, with the fields its constructor sets.</summary>
    Public Function NewSinki() As frmsinki
        Return NewChild(Of frmsinki)(AddressOf SinkiFields)
    End Function

    ''' <summary>The fields frmsinki's constructor sets.</summary>
    Public Sub SinkiFields(ByVal x As frmsinki)
        SetF(x, "pstrDay", New String(14) {})
        SetF(x, "pstrHour", New String(16) {})
        SetF(x, "pintKihon", New tbl1416(True))
    End Sub

    ''' <summary>Builds the type's Instance (and runs its Load handler, if named) where there is none or it was disposed.</summary>
    Public Sub InstanceBuilt(ByVal t As Type, Optional ByVal load As String = Nothing)
        Dim cur = CType(t.GetField("_instance", BF).GetValue(Nothing), Form)
        If cur IsNot Nothing AndAlso Not cur.IsDisposed Then Exit Sub
        Dim o = Bare(t)
        If load IsNot Nothing Then Invoke(o, load, o, EventArgs.Empty)
        SetInstance(o)
    End Sub

    ''' <summary>The information window (frmAutoReport), which code that sets its title or shows a guide reaches.</summary>
    Public Sub AutoReportWithoutMain()
        InstanceBuilt(GetType(frmAutoReport), "frmAutoReport_Load")
    End Sub

    ''' <summary>Answers the specified-lessons choice (teachers, subjects, classes, rooms) with every teacher, class and room and subject L4 alone; False for other forms.</summary>
    Public Function ChooseL4(ByVal f As Form) As Boolean
        If TypeOf f Is frmAIT Then
            DirectCast(f, frmAIT)._comSenPrn1_2.PerformClick() '全選択
            DirectCast(f, frmAIT)._comSenPrn1_0.PerformClick() '次へ
            Return True
        End If
        Dim c = TryCast(f, frmAISelBase)
        If c Is Nothing Then Return False
        If TypeOf f Is frmAIL Then c.comClear.PerformClick() : c.lstSel.SetItemChecked(3, True) Else c.comAll.PerformClick()
        c.comNext.PerformClick()
        Return True
    End Function

    Private shownMain As mdi2020

    ''' <summary>
    ''' The main window shown as a user meets it, behind the licence check: its Load handler (which runs Main and the
    ''' check) is taken off, then Load's steps before Main, Main's steps after fiRegCheck (the trial edition, gintUsers = 1,
    ''' with the settings the tests need at fiRegCheck's defaults), Visible = True and Load's steps after Main run in order.
    ''' </summary>
    Public Function MainShown() As mdi2020
        Dim f As mdi2020 = mdi2020.Instance
        f.Enabled = True : f.MainMenu1.Enabled = True : gintDAME = 0   ' no job running (earlier tests may leave them off)
        If f Is shownMain Then f.Visible = True : Return f
        shownMain = f
        Dim ev = CType(GetType(ComponentModel.Component).GetProperty("Events", BF).GetValue(f), ComponentModel.EventHandlerList)
        Dim key = GetType(Form).GetField("LoadEvent", BF)
        If key IsNot Nothing Then ev.RemoveHandler(key.GetValue(Nothing), ev(key.GetValue(Nothing)))
        For Each it As ToolStripItem In {f.menuBar, f.menuBar2, f.menuBar3, f.menuBar4, f.menuBar5, f.menuBar6, f.menuBar7, f.menuBar8, f.menuBar9, f.menuKoma, f.menuKOMA1, f.menuKoma2, f.menuKOMA3, f.menuMakebar}
            it.Enabled = False
        Next
        Invoke(f, "HandlerofMenu")
        f.CmnDialogSave.Reset()
        EncodeofSJis = Text.Encoding.GetEncoding("shift-jis")
        ' Main after fiRegCheck
        GSngSysFntHRatio = 12.0F / TextRenderer.MeasureText("0あ", Drawing.SystemFonts.DefaultFont).Height
        gintResolution = Screen.PrimaryScreen.Bounds.Width
        gintUsers = 1 : gintAIRENDO = 1 : gintItteFLG = 1 : gintSIKO = 4 : gintSEIGEN = 300 : gintTEIANV = 1 : gintSINTYOK = 1 : TenaVFLGC = 1 : TenaVFLGT = 1
        subInitTBL() : TestTimetable.LoadMarks()
        PictIcnMou = Cursors.Default
        TENAOSI.RefreshTenatblV_Shitei() : TENAOSI.TenaAflg = 0
        prin.GBolPrinter = True
        prin.subGetReg(0)
        For Each it As ToolStripItem In {f.menuOptionSP, f.menuSjyugyoA, f.menuShiteiITIRAN, f.menuShiteiNo1, f.menuShiteiNo2, f.menuShiteiNo3, f.menuShiteiNo4, f.menuHAZUSHIDH, f.pop1Kakikae, f.pop2Kakikae, f.menuKantanG, f.pop2komaDel, f.Pop1komaDel, f.Pop1komaAdd, f.Pop2komaAdd, f.menuJSJs, f.ToolsTohgoh, f.MenuHanZen, f.pop1HuriSeigen, f.pop1HuriSeigenK}
            it.Visible = False
        Next
        f.Visible = True
        ' Load after Main
        f.menuClassJM = Enumerable.Range(0, 11).Select(Function(i) New ToolStripMenuItem).ToArray()
        Invoke(f, "HNDmake")
        subGetRecentFiles()
        subMenuSET()
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>
    ''' Runs action and answers every modal window it opens: a message box with reply (or closes
    ''' it), the open/save dialog with the file name file (or cancels it), an input box with
    ''' input. Returns the texts of the message boxes, each followed by ";".
    ''' </summary>
    Public Function Answered(action As Action, Optional file As String = Nothing, Optional reply As DialogResult = DialogResult.None, Optional input As String = Nothing) As String
        Dim seen As New System.Text.StringBuilder
        Dim done As New HashSet(Of Form)
        Dim tm As New System.Windows.Forms.Timer With {.Interval = 200}
        AddHandler tm.Tick, Sub()
                                For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                    If Not f.Modal OrElse Not done.Add(f) Then Continue For
                                    Dim fi = f.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
                                    If fi IsNot Nothing Then
                                        seen.Append(CStr(fi.GetValue(f)) & ";")
                                        If reply = DialogResult.None Then f.Close() Else f.DialogResult = reply
                                    ElseIf f.GetType().Name.Contains("DialogForm") Then
                                        ' Mono's file dialog: type the name, press Open/Save (or Cancel)
                                        Dim all = AllControls(f).ToList()
                                        Dim btn = all.OfType(Of Button)().First(Function(b) If(file Is Nothing, b.Text = "Cancel", b.Text = "Open" OrElse b.Text = "Save"))
                                        Dim box = all.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
                                        ' (its folder first: from its first folder, Desktop, Mono's dialog takes no full path)
                                        If file IsNot Nothing Then box.Text = IO.Path.GetDirectoryName(file) : btn.PerformClick() : box.Text = file
                                        f.BeginInvoke(New MethodInvoker(AddressOf btn.PerformClick))
                                    Else
                                        Dim tb = AllControls(f).OfType(Of TextBox)().FirstOrDefault()
                                        ' (closed after this tick: its closing code may show a message box of its own)
                                        If tb IsNot Nothing AndAlso input IsNot Nothing Then tb.Text = input : f.DialogResult = DialogResult.OK Else f.BeginInvoke(New MethodInvoker(AddressOf f.Close))
                                    End If
                                Next
                            End Sub
        tm.Start()
        Try
            action()
        Finally
            tm.Stop() : tm.Dispose()
        End Try
        Return seen.ToString()
    End Function

    Public Function IsMessageBox(ByVal f As Form) As Boolean
        Return f.GetType().Name.Contains("MessageBox")
    End Function

End Module

''' <summary>Hands every open form to <see cref="Answer"/> on each tick until disposed, so a test never blocks on a dialog.</summary>
Friend Class FormWatch
    Implements IDisposable
    Private ReadOnly t As New System.Windows.Forms.Timer
    Private ReadOnly onForm As Action(Of Form)
    Public Sub New(ByVal interval As Integer, Optional ByVal onForm As Action(Of Form) = Nothing)
        Me.onForm = onForm
        t.Interval = interval
        AddHandler t.Tick, Sub()
                               For Each fm As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                   Answer(fm)
                               Next
                           End Sub
        t.Start()
    End Sub
    Protected Overridable Sub Answer(ByVal fm As Form)
        onForm(fm)
    End Sub
    Public Overridable Sub Dispose() Implements IDisposable.Dispose
        t.Stop() : t.Dispose()
    End Sub
End Class

''' <summary>Closes the message boxes a code path opens and counts them.</summary>
Friend Class BoxCloser
    Inherits FormWatch
    Public Count As Integer
    Public Sub New()
        MyBase.New(200)
    End Sub
    Protected Overrides Sub Answer(ByVal fm As Form)
        If IsMessageBox(fm) Then Count += 1 : fm.Close()
    End Sub
End Class

''' <summary>
''' Answers the dialogs a code path opens: message boxes get <paramref name="button"/> (recorded in seen),
''' a modal form of the program goes to <paramref name="own"/>, an input box gets <paramref name="answer"/> and OK.
''' </summary>
Friend Class Answerer
    Inherits FormWatch
    Public seen As New List(Of String)
    Private ReadOnly skip As New HashSet(Of Form)(Application.OpenForms.Cast(Of Form)())
    Private ReadOnly reply As String, button As DialogResult, own As Action(Of Form)
    Public Sub New(Optional answer As String = Nothing, Optional button As DialogResult = DialogResult.OK, Optional own As Action(Of Form) = Nothing)
        MyBase.New(150)
        reply = answer : Me.button = button : Me.own = own
    End Sub
    Protected Overrides Sub Answer(ByVal fm As Form)
        If skip.Contains(fm) OrElse Not fm.Visible Then Exit Sub
        If IsMessageBox(fm) Then
            seen.Add(String.Join("|", fm.Controls.Cast(Of Control).Select(Function(c) c.Text)) & "|" & fm.Text)
            fm.DialogResult = button
            fm.Close()
        ElseIf fm.Modal AndAlso own IsNot Nothing AndAlso fm.GetType().Assembly Is GetType(mdi2020).Assembly Then
            seen.Add("form:" & fm.Text) : skip.Add(fm)
            own(fm)
        ElseIf fm.GetType().Assembly IsNot GetType(mdi2020).Assembly Then
            Dim tb = AllControls(fm).OfType(Of TextBox).FirstOrDefault()
            If tb IsNot Nothing AndAlso reply IsNot Nothing Then tb.Text = reply
            seen.Add("input:" & fm.Text)
            fm.DialogResult = If(reply Is Nothing, DialogResult.Cancel, DialogResult.OK)
            Dim ok = AllControls(fm).OfType(Of Button).FirstOrDefault(Function(b) b.DialogResult = DialogResult.OK OrElse b.Text.Contains("OK"))
            If ok IsNot Nothing AndAlso reply IsNot Nothing Then ok.PerformClick() Else fm.Close()
        End If
    End Sub
End Class

''' <summary>The stored values of some settings, to be put back (or deleted where they were not set) after a test.</summary>
Friend Class KeptSettings
    Private ReadOnly section As String, keep As Dictionary(Of String, String)
    Public Sub New(ByVal section As String, ParamArray keys() As String)
        Me.section = section
        keep = keys.ToDictionary(Function(k) k, Function(k) GetSetting("ideaAI2026T", section, k, Nothing))
    End Sub
    Public Sub PutBack()
        For Each kv In keep
            If kv.Value Is Nothing Then DeleteSetting("ideaAI2026T", section, kv.Key) Else SaveSetting("ideaAI2026T", section, kv.Key, kv.Value)
        Next
    End Sub
End Class
