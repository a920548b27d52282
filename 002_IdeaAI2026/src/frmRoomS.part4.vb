Option Strict Off
Option Explicit On

Partial Public Class frmRoomS

    ''' <summary>禁制表の 複写(0)・貼付(1)・全禁制(2)・全解除(3)。Tag が番号。</summary>
    Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        If Lockflg = 1 Then Exit Sub
        Dim Index As Integer = CInt(Val(eventSender.Tag))
        Dim inR As Define2.TblIN2020 = Nothing
        If InRoom2020 IsNot Nothing AndAlso rNO <= UBound(InRoom2020) Then inR = InRoom2020(rNO)
        If KinseiEdit.KinseiCommand(Index, Room(rNO).iOPT, inR,
                                    Sub()
                                        TesuCNT = TesuCNT + 1
                                        ItteCount = ItteCount + 1
                                        Call sItteR(rNO)
                                    End Sub) Then
            Call sfrmPaintALL()
        End If
    End Sub

    ''' <summary>次の教室（最後の次は最初）をこのウインドウに読み込む。</summary>
    Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Click
        If gintRoom <= 0 Then Exit Sub
        Call AllLeave()
        gintRNO = If(rNO >= gintRoom, 1, rNO + 1)
        ' 読み込みの間は変更の処理を止める（読み込みの最後に戻る）。
        sFin = False
        frmRoomS_Load(Me, New System.EventArgs())
    End Sub

    ''' <summary>前の教室（最初の前は最後）をこのウインドウに読み込む。</summary>
    Private Sub Command5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command5.Click
        If gintRoom <= 0 Then Exit Sub
        Call AllLeave()
        gintRNO = If(rNO <= 1, gintRoom, rNO - 1)
        ' 読み込みの間は変更の処理を止める（読み込みの最後に戻る）。
        sFin = False
        frmRoomS_Load(Me, New System.EventArgs())
    End Sub

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        Call AllLeave()
        Me.Close()
    End Sub

    ''' <summary>設定（禁制の指定）と手直し（授業の表示）を切り替える。iLock = Lockflg * 10 + JyuFLG。</summary>
    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        JyuFLG = If(JyuFLG = 1, 0, 1)
        Room(rNO).iLock = Lockflg * 10 + JyuFLG
        If JyuFLG = 1 Then
            Command2.Text = "設定へ"
            Frame2.Visible = False
            If Lockflg = 0 Then Frame3.Visible = True
        Else
            Command2.Text = "手直しへ"
            Frame3.Visible = False
            If Lockflg = 0 Then Frame2.Visible = True
        End If
        frmRoomS_Paint(Me)
    End Sub

    ''' <summary>教室の色。キャンセルなら変えない。</summary>
    Private Sub Command6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Click
        Dim lngC As Integer = Room(rNO).lngColor
        Call comColorSetl(lngC)
        If lngC <> Room(rNO).lngColor Then
            TesuCNT = TesuCNT + 1
            ItteCount = ItteCount + 1
            Call sItteR(rNO)
            Room(rNO).lngColor = lngC
        End If
        _txtName_0.ForeColor = System.Drawing.ColorTranslator.FromOle(Room(rNO).lngColor)
        _txtName_1.ForeColor = System.Drawing.ColorTranslator.FromOle(Room(rNO).lngColor)
        _txtName_2.ForeColor = System.Drawing.ColorTranslator.FromOle(Room(rNO).lngColor)
        If Room(rNO).lngColor = 0 Then
            Picture3.BackColor = System.Drawing.ColorTranslator.FromOle(&H8000000F)
        Else
            Picture3.BackColor = System.Drawing.ColorTranslator.FromOle(Room(rNO).lngColor)
        End If
        If Define.gRoomAFLG = 1 Then frmRoomA.Instance.frmRoomA_Paint(frmRoomA.Instance)
    End Sub

    ''' <summary>一手戻しを取り消す（やり直し）。</summary>
    Private Sub Command10_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command10.Click
        Static CSelFlg As Boolean
        If CSelFlg = True Then Exit Sub
        If gintDAME > 0 Then Exit Sub
        CSelFlg = True
        Call sItteModosiUndo(True)
        CSelFlg = False
    End Sub

    ''' <summary>frmShows から、番号で選んだ入力欄へフォーカスを移す。</summary>
    Public Sub FocusControl(ByVal focuscnt As Integer)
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
        Call System.Windows.Forms.Application.DoEvents()
    End Sub
End Class
