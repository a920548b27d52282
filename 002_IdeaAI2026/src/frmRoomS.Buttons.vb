Option Strict Off
Option Explicit On

Partial Public Class frmRoomS

    ''' <summary>一手戻しの記録を取る（この教室を変える前に呼ぶ）。</summary>
    Private Sub ItteRecord()
        ' The lambda reads rNO only when ItteNext runs it, so it records whichever room is loaded
        ' at that moment.
        Call ItteNext(Sub() sItteR(rNO))
    End Sub

    ''' <summary>禁制表の 複写(0)・貼付(1)・全禁制(2)・全解除(3)。Tag が番号。</summary>
    Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' While Lockflg is 1 the kinsei table cannot be edited.
        If Lockflg = 1 Then Exit Sub
        Dim inR As Define2.TblIN2020 = Nothing
        ' inR stays Nothing when InRoom2020 is missing or rNO is beyond its upper bound. The
        ' repaint runs only when KinseiCommand returns True. ItteRecord is passed so that the undo
        ' step can be taken before the change.
        If InRoom2020 IsNot Nothing AndAlso rNO <= UBound(InRoom2020) Then inR = InRoom2020(rNO)
        If KinseiEdit.KinseiCommand(CInt(Val(eventSender.Tag)), Room(rNO).iOPT, inR, AddressOf ItteRecord) Then Call sfrmPaintALL()
    End Sub

    ''' <summary>この窓の教室を gintRNO から読み込み直す。読み込みの間は変更の処理を止める（読み込みの最後に戻る）。</summary>
    Private Sub ReloadRoom()
        sFin = False
        ' Load is called directly, so the same window shows the room that gintRNO now names.
        frmRoomS_Load(Me, New System.EventArgs())
    End Sub

    ''' <summary>次の教室（最後の次は最初）をこのウインドウに読み込む。</summary>
    Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Click
        ' rNO + 1 may run past gintRoom. The wrap-around is left to StepTo, which also receives
        ' the commit and reload callbacks.
        StepTo(rNO + 1, gintRoom, gintRNO, AddressOf AllLeave, AddressOf ReloadRoom)
    End Sub

    ''' <summary>前の教室（最初の前は最後）をこのウインドウに読み込む。</summary>
    Private Sub Command5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command5.Click
        StepTo(rNO - 1, gintRoom, gintRNO, AddressOf AllLeave, AddressOf ReloadRoom)
    End Sub

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        ' Pending edits are committed before the window closes.
        Call AllLeave()
        Me.Close()
    End Sub

    ''' <summary>
    ''' 設定（禁制の指定）と手直し（授業の表示）を切り替える。iLock = Lockflg * 10 + JyuFLG。
    ''' ボタンの文字と Frame2・Frame3 は frmRoomS_Paint が iLock から合わせる。
    ''' </summary>
    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        ' Any value other than 1 becomes 1. Example: Lockflg 1 with JyuFLG going from 0 to 1 gives
        ' iLock 11.
        JyuFLG = If(JyuFLG = 1, 0, 1)
        Room(rNO).iLock = Lockflg * 10 + JyuFLG
        frmRoomS_Paint(Me)
    End Sub

    ''' <summary>教室の色。キャンセルなら変えない。名前の欄と色見本は frmRoomS_Paint が描き直す。</summary>
    Private Sub Command6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Click
        Dim lngC As Integer = Room(rNO).lngColor
        ' comColorSetl works on a copy of the colour, so a cancel leaves lngC equal to the stored
        ' value. In that case no undo step is recorded, but the form still repaints.
        Call comColorSetl(lngC)
        If lngC <> Room(rNO).lngColor Then
            Call ItteRecord()
            Room(rNO).lngColor = lngC
        End If
        Call frmRoomS_Paint(Me)
        If Define.gRoomAFLG = 1 Then frmRoomA.Instance.frmRoomA_Paint(frmRoomA.Instance)
    End Sub

    ''' <summary>一手戻しを取り消す（やり直し）。</summary>
    Private Sub Command10_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command10.Click
        Call ItteStep(True)
    End Sub

    ''' <summary>frmShows から、番号で選んだ入力欄へフォーカスを移す。</summary>
    Public Sub FocusControl(ByVal focuscnt As Integer)
        ' Open edits are committed before the focus moves. Numbers with no case, such as 4 or 5,
        ' leave the focus on the form itself.
        Call AllLeave()
        Me.Focus()
        Select Case focuscnt
            Case 1 : _txtName_0.Focus()
            Case 2 : _txtName_1.Focus()
            Case 3 : _txtName_2.Focus()
            Case 6 : Combo2.Focus()
            Case 7 : _Text1_2.Focus()
            Case 8 : _Text1_0.Focus()
        End Select
        ' DoEvents lets the focus change take effect before the method returns.
        Call System.Windows.Forms.Application.DoEvents()
    End Sub
End Class
