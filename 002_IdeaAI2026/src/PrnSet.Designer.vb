Partial Class PrnSet
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' New 呼び出しの後で初期化を追加します。
        Me.MdiParent = mdi2020.Instance 'ツリー接続
        mdi2020.Instance.Show()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Public WithEvents _comPrnSetOK_5 As Button
    Public WithEvents _comPrnSetOK_4 As Button
    Public WithEvents _optSenakuPrn1_56 As System.Windows.Forms.RadioButton
    Public WithEvents _optSenakuPrn1_11 As System.Windows.Forms.RadioButton
    Public WithEvents _optSenakuPrn1_10 As System.Windows.Forms.RadioButton
    Public WithEvents _optSenakuPrn1_6 As System.Windows.Forms.RadioButton
    Public WithEvents _optSenakuPrn1_3 As System.Windows.Forms.RadioButton
    Public WithEvents _optSenakuPrn1_2 As System.Windows.Forms.RadioButton
    Public WithEvents _optSenakuPrn1_1 As System.Windows.Forms.RadioButton
    Public WithEvents _optSenakuPrn1_12 As System.Windows.Forms.RadioButton
    Public WithEvents _optSenakuPrn1_13 As System.Windows.Forms.RadioButton
    Public WithEvents _optSenakuPrn1_54 As System.Windows.Forms.RadioButton
    Public WithEvents _optSenakuPrn1_7 As System.Windows.Forms.RadioButton
    Public WithEvents _optSenakuPrn1_4 As System.Windows.Forms.RadioButton
    Public WithEvents _optSenakuPrn1_55 As System.Windows.Forms.RadioButton
    Public WithEvents _optSenakuPrn1_8 As System.Windows.Forms.RadioButton
    Public WithEvents _optSenakuPrn1_5 As System.Windows.Forms.RadioButton
    Public WithEvents Frame16 As System.Windows.Forms.GroupBox
    Public WithEvents _OptsenM_1 As System.Windows.Forms.RadioButton
    Public WithEvents _OptsenM_0 As System.Windows.Forms.RadioButton
    Public WithEvents _Label8_2 As System.Windows.Forms.Label
    Public WithEvents Frame10 As System.Windows.Forms.GroupBox
    Public WithEvents _OptSen_1 As System.Windows.Forms.RadioButton
    Public WithEvents _OptSen_0 As System.Windows.Forms.RadioButton
    Public WithEvents ChkScls As CheckBox
    Public WithEvents _Label8_0 As System.Windows.Forms.Label
    Public WithEvents _Label8_1 As System.Windows.Forms.Label
    Public WithEvents Frame15 As System.Windows.Forms.GroupBox
    Public WithEvents CheckLCNT As System.Windows.Forms.CheckBox
    Public WithEvents CheckKeiN As System.Windows.Forms.CheckBox
    Public WithEvents CheckKeiL As System.Windows.Forms.CheckBox
    Public WithEvents _OptionKei_0 As System.Windows.Forms.RadioButton
    Public WithEvents _OptionKei_1 As System.Windows.Forms.RadioButton
    Public WithEvents _OptionKei_2 As System.Windows.Forms.RadioButton
    Public WithEvents TextKeiMulti As REMOVEcrlfTextBox
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Frame13 As System.Windows.Forms.GroupBox
    Public WithEvents _Option2_5 As System.Windows.Forms.RadioButton
    Public WithEvents _Option2_4 As System.Windows.Forms.RadioButton
    Public WithEvents _Option2_3 As System.Windows.Forms.RadioButton
    Public WithEvents _Option2_2 As System.Windows.Forms.RadioButton
End Class
