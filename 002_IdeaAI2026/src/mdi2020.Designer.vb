Partial Class mdi2020
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        InitializeComponent()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    Public WithEvents menuShinki As ToolStripMenuItem
    Public WithEvents menuOpen As ToolStripMenuItem
    Public WithEvents menuSave As ToolStripMenuItem
    Public WithEvents menuSaveAs As ToolStripMenuItem
    Public WithEvents menuSaveAuto As ToolStripMenuItem
    Public WithEvents menuBar7 As ToolStripSeparator
    Public WithEvents menuInsatuS As ToolStripMenuItem
    Public WithEvents menuTEXTS As ToolStripMenuItem
    Public WithEvents menuhtmlS As ToolStripMenuItem
    Public WithEvents menuEnd As ToolStripMenuItem
    Public WithEvents menuFile As ToolStripMenuItem
    Public WithEvents menuKantan As ToolStripMenuItem
    Public WithEvents menuKantanE As ToolStripMenuItem
    Public WithEvents menuKantanJK As ToolStripMenuItem
    Public WithEvents menuKantanNM As ToolStripMenuItem
    Public WithEvents menuKantanJ As ToolStripMenuItem
    Public WithEvents menuKantanK As ToolStripMenuItem
    Public WithEvents menuKantanT As ToolStripMenuItem
    Public WithEvents menuKantanN As ToolStripMenuItem
    Public WithEvents menuJName As ToolStripMenuItem
    Public WithEvents menuJName2 As ToolStripMenuItem
    Public WithEvents menuJNames As ToolStripMenuItem
    Public WithEvents menuBar6 As ToolStripSeparator
    Public WithEvents menuClass As ToolStripMenuItem
    Public WithEvents menuRoom As ToolStripMenuItem
    Public WithEvents menuLesson As ToolStripMenuItem
    Public WithEvents menuTeach As ToolStripMenuItem
    Public WithEvents menuBar3 As ToolStripSeparator
    Public WithEvents menuLock2 As ToolStripMenuItem
    Public WithEvents menuUnlock2 As ToolStripMenuItem
    Public WithEvents menuZen12 As ToolStripMenuItem
    Public WithEvents menuZen22 As ToolStripMenuItem
    Public WithEvents menuSyousaiSettei As ToolStripMenuItem
    Public WithEvents menuBar4 As ToolStripSeparator
    Public WithEvents menuJyugyo As ToolStripMenuItem
    Public WithEvents menuSjyugyoA As ToolStripMenuItem
    Public WithEvents menuSjyugyo As ToolStripMenuItem
    Public WithEvents menuBar8 As ToolStripSeparator
    Public WithEvents menuCJyugyoA As ToolStripMenuItem
    Public WithEvents menuBar9 As ToolStripSeparator
    Public WithEvents menuCJyugyo As ToolStripMenuItem
    Public WithEvents menuRJyugyo As ToolStripMenuItem
    Public WithEvents menuLJyugyo As ToolStripMenuItem
    Public WithEvents menuTJyugyo As ToolStripMenuItem
    Public WithEvents menuCRLTJyugyo As ToolStripMenuItem
    Public WithEvents menuBar5 As ToolStripSeparator
    Public WithEvents menuJugyoDelNokori As ToolStripMenuItem
    Public WithEvents menuJugyoDel As ToolStripMenuItem
    Public WithEvents menuJugyoDel2 As ToolStripMenuItem
End Class
