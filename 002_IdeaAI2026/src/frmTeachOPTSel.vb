' Lets the user pick one of eighteen radio-button options, then hands that choice on to
' frmTeachOPTSet. Each radio button's Tag is copied into selectOption as it becomes checked.
' Clicking OK writes selectOption into gintTeaOptsel and opens frmTeachOPTSet modally, while
' cancel simply closes the form. The form is reached through the shared Instance property, which
' makes a new form whenever the old one is gone.
Option Strict Off
Option Explicit On

Public Class frmTeachOPTSel
    Inherits System.Windows.Forms.Form
    '
    '----------------------------------------------
    '       先生個別制約の状態一括変更
    '----------------------------------------------
    '

    '***********************************************************************************************
    '       変数定義
    '***********************************************************************************************
    Dim closetype As Short
    Dim sortButton As Short
    ''' <summary>
    ''' Holds the Tag of the last checked radio button; it reaches gintTeaOptsel only when OK is
    ''' clicked.
    ''' </summary>
    Dim selectOption As Short

    '配列処理用
    Public comKekaNokori() As System.Windows.Forms.Button
    Public selOpt() As System.Windows.Forms.RadioButton

    ' Instance Variables
    Private Shared _instance As frmTeachOPTSel

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Me.MdiParent = mdi2020.Instance
        mdi2020.Instance.Show()
    End Sub

    ' Properties
    Public Shared ReadOnly Property Instance() As frmTeachOPTSel
        Get
            ' Auto-Create Singleton
            If _instance Is Nothing OrElse _instance.IsDisposed Then
                ' A new form is made when none exists or the previous one was disposed by Close,
                ' so callers never get a disposed form.
                _instance = New frmTeachOPTSel()
            End If
            Return _instance
        End Get
    End Property

    Private Sub comKekaNokori_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _comKekaNokori_0.Click, _comKekaNokori_1.Click
        ' Both buttons share this handler, and the Tag picks the branch: 0 for OK, 1 for cancel.
        Select Case CShort(eventSender.Tag)
            Case 0 													'ＯＫボタン

                Me.Visible = False
                gintTeaOptsel = selectOption

                ' ShowDialog blocks until frmTeachOPTSet closes; only then does this form close.
                frmTeachOPTSet.Instance.ShowDialog(mdi2020.Instance)
                Me.Close()

            Case 1
                closetype = 1
                Me.Close()
        End Select
    End Sub

    Private Sub frmTeachOPTSel_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ReDim comKekaNokori(1)
        comKekaNokori(0) = _comKekaNokori_0
        comKekaNokori(1) = _comKekaNokori_1

        ' Both sizes are divided by the font ratio, so a ratio of 1.2 gives a height of 444 / 1.2
        ' = 370.
        Me.Height = CInt(444.0F / GSngSysFntHRatio)
        Me.Width = CInt(339.0F / GSngSysFntHRatio)

        ' Each load resets the choice to option 0 to match the first button, which is checked on
        ' the next line.
        selectOption = 0
        _selOpt_0.Checked = True

        ' The guide text appears only the first time, because the flag is set to 1 below.
        If MESfrmTeachOPTSel = 0 Then
            gstrGuideMES(1) = "先生個別のオプションを一括して設定・変更します。" & vbCr & vbCr & _
                        "変更するオプションをクリックして指定し[ＯＫ]をクリックします。" & vbCr & vbCr & _
                        "[キャンセル]で変更を中止します"
            '案内フラグを立てる
            gintGuideFLG = 1

            frmAutoReport.Instance.Visible = True

            gintGuideNum = 0
            MESfrmTeachOPTSel = 1
        End If

    End Sub

    Private Sub selOpt_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _selOpt_7.CheckedChanged, _selOpt_6.CheckedChanged, _selOpt_5.CheckedChanged, _selOpt_4.CheckedChanged, _selOpt_17.CheckedChanged, _selOpt_16.CheckedChanged, _selOpt_15.CheckedChanged, _selOpt_14.CheckedChanged, _selOpt_13.CheckedChanged, _selOpt_12.CheckedChanged, _selOpt_11.CheckedChanged, _selOpt_10.CheckedChanged, _selOpt_9.CheckedChanged, _selOpt_8.CheckedChanged, _selOpt_3.CheckedChanged, _selOpt_2.CheckedChanged, _selOpt_1.CheckedChanged, _selOpt_0.CheckedChanged
        ' This runs for the button being unchecked as well as the one being checked, so only the
        ' checked one updates the choice; the late-bound Checked and Tag calls depend on Option
        ' Strict Off.
        If eventSender.Checked Then
            Dim selIndex As Short = eventSender.Tag
            Me.selectOption = selIndex
        End If
    End Sub
End Class
