Imports IdeaAI2026
Partial Class frmTEIAN
    Inherits System.Windows.Forms.Form

End Class
