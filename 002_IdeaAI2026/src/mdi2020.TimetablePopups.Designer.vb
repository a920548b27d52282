Partial Class mdi2020
    Inherits System.Windows.Forms.Form

    Public WithEvents popKCUT As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents popKCOPY As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents popKPASTE As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents popKDEL As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents popkbun As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents PopupKmenu As System.Windows.Forms.ContextMenuStrip
    Public WithEvents pop1Kanren As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents pop1Huri As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents pop1ido As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents pop1Hazusi As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents pop1Kinsei As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents pop1TuKaku As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents pop1Jyugyou As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents pop1Jisyu As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents pop1Kakikae As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents PopITIRAN As System.Windows.Forms.ContextMenuStrip
    Public WithEvents pop1HuriK As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents pop1idoK As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents pop1HazusiK As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents pop1KinseiK As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents pop1TuKakuK As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents pop1JyugyouK As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents PopITIRANK As System.Windows.Forms.ContextMenuStrip
    Public WithEvents pop2Kanren As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents pop2Koma As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents pop2Jyugyou As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents PopITIRANN As System.Windows.Forms.ContextMenuStrip
    Public WithEvents popSAINS As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents popSACUT As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents popSACOPY As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents popSAPASTE As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents popSADEL As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents popSABAR As System.Windows.Forms.ToolStripSeparator
    Public WithEvents popSAOPEN As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents PopupSentakuA As System.Windows.Forms.ContextMenuStrip
    Public WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
    Public WithEvents Timer1 As System.Windows.Forms.Timer
End Class
