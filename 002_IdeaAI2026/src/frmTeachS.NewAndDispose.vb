' Declares the form's controls and two private state fields, then wires the form into the
' application's MDI window. The constructor first calls InitializeComponent, then sets the form as
' a child of mdi2020.Instance and shows that parent. Dispose releases the components container
' before the base form cleans up.
Partial Public Class frmTeachS
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナで必要です。

    Public WithEvents PicJ As PictureBox
    ''' <summary>
    ''' Every control field is declared WithEvents, so Handles clauses bind to whatever object the
    ''' field holds, and assigning a new control moves those handlers to it.
    ''' </summary>
    Public WithEvents PicY As PictureBox
    Public WithEvents Command7 As Button
    Public WithEvents Combo2 As ComboBox
    Public WithEvents Combo1 As ComboBox
    Public WithEvents Command5 As Button
    Public WithEvents Command4 As Button
    Public WithEvents _Check1_1 As CheckBox
    Public WithEvents _Check1_0 As CheckBox
    Public WithEvents Frame3 As GroupBox
    Public WithEvents _Command3_2 As Button
    Public WithEvents _Command3_3 As Button
    Public WithEvents _Command3_0 As Button
    Public WithEvents _Command3_1 As Button
    Public WithEvents _Picture2_1 As PictureBox
    Public WithEvents _Picture2_41 As PictureBox
    Public WithEvents _Label2_0 As Label
    Public WithEvents _Label2_1 As Label
    Public WithEvents Frame2 As GroupBox
    Public WithEvents Command2 As Button
    Public WithEvents Picture1 As PictureBox
    Public WithEvents _Text1_2 As REMOVEcrlfTextBox
    Public WithEvents Command1 As Button
    Public WithEvents comMODE As Button
    Public WithEvents _txtName_2 As REMOVEcrlfTextBox
    Public WithEvents _txtName_1 As REMOVEcrlfTextBox
    Public WithEvents _txtName_0 As REMOVEcrlfTextBox
    Public WithEvents Picture3 As PictureBox
    Public WithEvents _Text1_0 As REMOVEcrlfTextBox
    Public WithEvents CheckJIKAN As CheckBox
    Public WithEvents TextDAY As REMOVEcrlfTextBox
    Public WithEvents _Check1_2 As CheckBox
    Public WithEvents Text1JKN As REMOVEcrlfTextBox
    Public WithEvents CheckNJKN As CheckBox
    Public WithEvents _Text1_3 As REMOVEcrlfTextBox
    Public WithEvents CheckONAJ As CheckBox
    Public WithEvents _Label1_7 As Label
    Public WithEvents lblTeach As Label
    Public WithEvents _Label1_5 As Label
    Public WithEvents _Label1_4 As Label
    Public WithEvents _Label1_3 As Label
    Public WithEvents _Label1_2 As Label
    Public WithEvents _Label1_1 As Label
    Public WithEvents _Label1_0 As Label
    Public WithEvents _Label1_6 As Label
    Public WithEvents _Label2_2 As Label

    ''' <summary>
    ''' A VB array with upper bound 32, so it holds 33 elements, indexed 0 to 32.
    ''' </summary>
    Private tNOKORI(32) As AIgogo.tblNOKORI
    Private sFin As Boolean = False

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        InitializeComponent()
        ' This runs after InitializeComponent; WinForms throws if the assigned parent is not an
        ' MDI container.
        MdiParent = mdi2020.Instance
        ' Showing the parent keeps the child from opening inside a hidden container; Show on a
        ' parent that is already visible changes nothing.
        mdi2020.Instance.Show()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Managed members are released only on the explicit Dispose path, not during finalization.
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base call runs in both paths.
        MyBase.Dispose(Disposing)
    End Sub
End Class
