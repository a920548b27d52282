Option Strict Off
Option Explicit On

''' <summary>
''' 起動時の最初の画面（gintUsers が 1 でないとき）。frmKidou の操作に、
''' 「詳細な簡単設定」（メニュー menuKantan）を加える。
''' </summary>
Partial Public Class frmKidouSP
    Inherits frmKidou

    Private Shared _instanceSP As frmKidouSP
    Friend WithEvents comKantan As System.Windows.Forms.Button

    ''' <summary>
    ''' Shadows the base Instance so this class keeps its own cached form, separate from the one
    ''' frmKidou.Instance returns.
    ''' </summary>
    Public Shared Shadows ReadOnly Property Instance As frmKidouSP
        Get
            If _instanceSP Is Nothing OrElse _instanceSP.IsDisposed Then
                _instanceSP = New frmKidouSP()
            End If
            Return _instanceSP
        End Get
    End Property

    Public Sub New()
        ' The base constructor first builds and lays out all the frmKidou controls.
        MyBase.New()
        comKantan = New System.Windows.Forms.Button()
        comKantan.Name = "comKantan"
        comKantan.Text = "詳細な簡単設定"
        ' Placed below the base's bottom row of buttons, which ends at y 218 (190 + 28).
        comKantan.Location = New System.Drawing.Point(16, 226)
        comKantan.Size = New System.Drawing.Size(200, 28)
        Me.Controls.Add(comKantan)
        Me.Name = "frmKidouSP"
        ' The height grows from 232 to 266 so the new button, ending at 254, fits.
        Me.ClientSize = New System.Drawing.Size(452, 266)
    End Sub

    Private Sub comKantan_Click(sender As Object, e As EventArgs) Handles comKantan.Click
        Me.Close()
        mdi2020.Instance.menuKantan_Click(mdi2020.Instance.menuKantan, New EventArgs())
    End Sub
End Class
