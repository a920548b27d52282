' Keeps one reusable copy of this form, shows it with the calling form as owner while recording
' that caller in bringfrontform, and holds small helpers. One helper enables or disables four
' Command7 buttons together. Another clears Picture2 and draws a black message at its top-left
' corner. A third sorts the TENAOSI.TeSU rows.
Partial Public Class frmTEIAN
    Inherits System.Windows.Forms.Form

#Region "Windows フォーム デザイナーで必要です"
	Public WithEvents Timer1 As System.Windows.Forms.Timer
#End Region

    Public Overloads Sub Show(ByVal callForm As Form)

        MyBase.Show(callForm)
        bringfrontform = callForm
    End Sub


    'アプリで利用可能なインスタンスを返す(3) 
    Public Shared ReadOnly Property Instance() As frmTEIAN
        Get

            ' A closed form is disposed, so a fresh form replaces it and its earlier state is
            ' gone.
            If _instance Is Nothing OrElse _instance.IsDisposed Then _
                      _instance = New frmTEIAN
            Return _instance
        End Get
    End Property


    Private Sub sCom7Enabled(ByRef swCom7 As Boolean)

        Command7(2).Enabled = swCom7    '次へボタン
        Command7(3).Enabled = swCom7      'キャンセルボタン
        Command7(4).Enabled = swCom7   '決定ボタン
        Command7(5).Enabled = swCom7   '手入力ボタン

    End Sub

    Private Sub sPicture2Mes(ByRef sMes As String)      'Picture2にメッセージ
        Dim X, Y As Single
        Call FandS.ClsP(Picture2)
        Dim myGraphics As Graphics = Graphics.FromImage(Picture2.Image)

        X = 0 : Y = 0
        Picture2.ForeColor = Color.Black
        Call FandS.GRPDrawstring(sMes, myGraphics, Picture2.Font, Picture2.ForeColor, X, Y)
        myGraphics.Dispose()

    End Sub
    Private Sub sSrtTeNA()
        If selMAX > 0 Then
            Dim sWk As Integer, i As Integer, j As Integer, m As Integer
            ' Bubble sort, ascending by column 1, over rows 0 through selMAX inclusive; both
            ' columns swap together so pairs stay matched. For example, keys 5 then 3 with selMAX
            ' 1 become 3 then 5.
            For i = 0 To selMAX - 1
                For j = selMAX - 1 To i Step -1
                    If TENAOSI.TeSU(j, 1) > TENAOSI.TeSU(j + 1, 1) Then
                        sWk = TENAOSI.TeSU(j, 0) : m = TENAOSI.TeSU(j, 1)
                        TENAOSI.TeSU(j, 0) = TENAOSI.TeSU(j + 1, 0) : TENAOSI.TeSU(j, 1) = TENAOSI.TeSU(j + 1, 1)
                        TENAOSI.TeSU(j + 1, 0) = sWk : TENAOSI.TeSU(j + 1, 1) = m
                    End If
                Next
            Next
        End If
    End Sub


End Class
