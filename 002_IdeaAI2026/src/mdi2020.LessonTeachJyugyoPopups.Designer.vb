Partial Class mdi2020
    Inherits System.Windows.Forms.Form

    Public WithEvents popLCUT As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents popLCOPY As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents popLPASTE As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents popLDEL As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents popLbar As System.Windows.Forms.ToolStripSeparator
    Public WithEvents popLOPEN As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents PopupLesson As System.Windows.Forms.ContextMenuStrip
    Public WithEvents popTINS As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents popTCUT As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents popTCOPY As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents popTPASTE As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents popTDEL As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents popTbar As System.Windows.Forms.ToolStripSeparator
    Public WithEvents popTOPEN As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents PopupTeach As System.Windows.Forms.ContextMenuStrip
    Public WithEvents popJNINS As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents popJCINS As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents popJCUT As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents popJCOPY As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents popJPASTE As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents popJDEL As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents popJEDIT As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents PopupJyugyo As System.Windows.Forms.ContextMenuStrip
    Public WithEvents popSJNINS As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents popSJCINS As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents popSJCUT As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents popSJCOPY As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents popSJPASTE As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents popSJDEL As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents popSJEDIT As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents PopupSJyugyo As System.Windows.Forms.ContextMenuStrip
    Public WithEvents _menuClassJM_1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _menuClassJM_2 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _menuClassJM_3 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _menuClassJM_4 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _menuClassJM_5 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _menuClassJM_6 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _menuClassJM_7 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _menuClassJM_8 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _menuClassJM_9 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _menuClassJM_10 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents PopupClassJ As System.Windows.Forms.ContextMenuStrip
    Public WithEvents popKNINS As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents popKCINS As System.Windows.Forms.ToolStripMenuItem
End Class
