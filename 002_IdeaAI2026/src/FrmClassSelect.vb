''' <summary>
''' A dialog that lets the user pick one or more classes, shown as radio buttons when ControlType is
''' 0 and as check boxes when it is 1. Load resizes the shared selection table prin.gintSELClass to
''' Define.gintClass, builds the control array and lays it out in pages. Each control's
''' CheckedChanged handler writes 1 or 0 into the FLG of its own table slot. The OK button returns
''' OK only if some slot from 1 upward is flagged, and closing the form disposes both control
''' arrays.
''' </summary>
Public Class FrmClassSelect
    Private _description As String
    ''' <summary>
    ''' The getter turns Nothing into "" and keeps it. The setter ignores Nothing and shows any
    ''' other value on the description label.
    ''' </summary>
    Public Property DESCRIPTION() As String
        Get
            If _description Is Nothing Then
                _description = ""
            End If
            Return _description
        End Get
        Set(ByVal value As String)

            If value IsNot Nothing Then
                Label_Description.Text = value
                _description = value
            End If
        End Set

    End Property

    Private _titletext As String
    Public Property TITLETEXT() As String
        Get
            If _titletext Is Nothing Then
                _titletext = ""
            End If
            Return _titletext
        End Get
        Set(ByVal value As String)

            If value IsNot Nothing Then
                Text = value
                _titletext = value
            End If
        End Set

    End Property

    Private _btntext As String
    ''' <summary>
    ''' Same pattern as DESCRIPTION, but the text goes onto the OK button.
    ''' </summary>
    Public Property BUTTONTEXT() As String
        Get
            If _btntext Is Nothing Then
                _btntext = ""
            End If
            Return _btntext
        End Get
        Set(ByVal value As String)

            If value IsNot Nothing Then
                _comSenPrn3_0.Text = value
                _btntext = value
            End If
        End Set

    End Property

    Private closetype As Integer = 2            '132330 閉じるタイプ


    Private WidthMax As Integer
    Private PageNow As Integer
    Private PageLow As Integer
    Private PageMax As Integer
    Private PagePer As Integer
    Private classRes As Integer                 '132331 クラス数

    ''' <summary>
    ''' Must be set before the form loads. 0 builds radio buttons and 1 builds check boxes; any
    ''' other value builds nothing, although paging then uses the check box array.
    ''' </summary>
    Public ControlType As Integer
    ''' <summary>
    ''' Optional per-class enabled flags indexed from 1. They are applied only when the array
    ''' reaches at least index Define.gintClass.
    ''' </summary>
    Friend AREnabled As Boolean()
    Public RadioSenPrn As System.Windows.Forms.RadioButton()
    Public checkSenPrn As System.Windows.Forms.CheckBox()

    ''' <summary>
    ''' The sender's Tag is used both as its index in RadioSenPrn and as its slot in gintSELClass,
    ''' so flags track the controls one to one.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(sender As Object, e As EventArgs)
        Dim Buffer As Integer
        Buffer = sender.Tag
        If RadioSenPrn(Buffer).Checked Then

            '132330 ↓
            prin.gintSELClass(Buffer).FLG = 1
        Else
            prin.gintSELClass(Buffer).FLG = 0
        End If
    End Sub

    Private Sub _comSenPrn3_1_Click(sender As Object, e As EventArgs) Handles _comSenPrn3_1.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub _comSenPrn3_0_Click(sender As Object, e As EventArgs) Handles _comSenPrn3_0.Click
        For ii = 1 To Define.gintClass
            If prin.gintSELClass(ii).FLG > 0 Then
                Me.DialogResult = DialogResult.OK
                Exit Sub
            End If
        Next

        ' Yes returns to the dialog with nothing chosen. No cancels and closes the form.
        If MessageBox.Show(mdi2020.Instance, "何も選択されていませんでした。何か一つ選択してください。" & vbNewLine & "このまま選択画面に戻りますか？", "選択してください", MessageBoxButtons.YesNo) = DialogResult.Yes Then
            Exit Sub
        End If
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub _comSenPrn2_4_Click(sender As Object, e As EventArgs) _
        Handles _comSenPrn2_4.Click
        Dim ArySelPrn As Control()
        Select Case ControlType
            Case 0
                ArySelPrn = RadioSenPrn
            Case Else
                ArySelPrn = checkSenPrn
        End Select

        ' With PagePer 10 on page 2, this hides indices 11 to 20. The check against
        ' Define.gintClass stops the loop at the last class on a short final page.
        For ii = (PageNow - 1) * PagePer + 1 To PageNow * PagePer
            If ii > Define.gintClass Then Exit For
            ArySelPrn(ii).Visible = False
        Next

        ' After the last page the view wraps to page 1. For example, if PageMax is 3, page 3
        ' becomes page 1, which shows indices 1 to 10.
        PageNow += 1
        If PageMax < PageNow Then PageNow = 1

        For ii = (PageNow - 1) * PagePer + 1 To PageNow * PagePer
            If ii > Define.gintClass Then Exit For
            ArySelPrn(ii).Visible = True
        Next

    End Sub
    Private Sub checkSenPrn_CheckedChanged(sender As Object, e As EventArgs)
        Dim Buffer As Integer
        Buffer = sender.Tag
        If checkSenPrn(Buffer).Checked Then
            prin.gintSELClass(Buffer).FLG = 1
        Else
            prin.gintSELClass(Buffer).FLG = 0
        End If
    End Sub


    Private Sub FrmClassSelect_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        '画面切り替わる（見えた場合、振り向く
        Dim prtctl As Rectangle = mdi2020.DesktopBounds
        ' Centres the dialog over its parent only when its top-left corner falls outside the main
        ' window's desktop bounds.
        If prtctl.Contains(Me.Location) = False Then CenterToParent()

        ' ReDim without Preserve rebuilds the table with slots 0 to Define.gintClass, so
        ' selections from an earlier showing are dropped.
        ReDim prin.gintSELClass(Define.gintClass)

        ' Shrinks the minimum size by the system font ratio, so a ratio of 1.25 turns 500 into
        ' 400.
        Me.MinimumSize = New Size(Me.MinimumSize.Width / Define.GSngSysFntHRatio, Me.MinimumSize.Height / Define.GSngSysFntHRatio)

        Select Case ControlType
            Case 0
                'ラジオボタン作る所
                CntMake.RadioButtonARM(RadioSenPrn, Define.gintClass)
                ' Slot 0 holds the designer's control, and the class controls occupy 1 to
                ' Define.gintClass.
                RadioSenPrn(0) = Me.RadioButton1

                '↓画面構成
                Call DialogDesigner.DialogDesign(Me, 554, 500, 500, 800, RadioSenPrn, _comSenPrn2_4, 10,
                                                 Define.gintClass, New System.Threading.Tasks.Task(
                            Sub() DialogDesigner.CDialogRadiobuttonD(500, 800, RadioSenPrn, 10, PageLow, 20, PagePer, PageMax, WidthMax, 1, AddressOf RadioButton1_CheckedChanged, Nothing, Nothing,
                                                                     Nothing)
                            ),
                    PageLow, 20, PagePer, PageMax, WidthMax, PageNow, True)

                If AREnabled IsNot Nothing AndAlso (AREnabled.Length - 1) >= Define.gintClass Then
                    For i = 1 To Define.gintClass
                        RadioSenPrn(i).Enabled = AREnabled(i)
                    Next
                End If

                Me.Controls.AddRange(RadioSenPrn)
            Case 1
                'チェックボックス作る所
                CntMake.CheckBoxARM(checkSenPrn, Define.gintClass)
                checkSenPrn(0) = _chkSenPrn3_0

                '↓画面構成
                Call DialogDesigner.DialogDesign(Me, 554, 500, 500, 800, checkSenPrn, _comSenPrn2_4, 10,
                                                 Define.gintClass, New System.Threading.Tasks.Task(
                            Sub() DialogDesigner.CDialogCheckBoxD(500, 800, checkSenPrn, 10, PageLow, 20, PagePer, PageMax, WidthMax, 1, AddressOf checkSenPrn_CheckedChanged, Nothing, Nothing, Nothing)
                            ),
                    PageLow, 20, PagePer, PageMax, WidthMax, PageNow, True)

                If AREnabled IsNot Nothing AndAlso (AREnabled.Length - 1) >= Define.gintClass Then
                    For i = 1 To Define.gintClass
                        checkSenPrn(i).Enabled = AREnabled(i)
                    Next
                End If

                Me.Controls.AddRange(checkSenPrn)
        End Select
    End Sub
    ''' <summary>
    ''' Every element of each array is disposed, including slot 0, which holds the designer control.
    ''' </summary>
    Private Sub FrmClassSelect_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        If RadioSenPrn IsNot Nothing Then Array.ForEach(RadioSenPrn, Sub(rBtn) rBtn.Dispose())
        If checkSenPrn IsNot Nothing Then Array.ForEach(checkSenPrn, Sub(cBox) cBox.Dispose())
    End Sub
End Class
