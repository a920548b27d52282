Imports IdeaAI2026
Partial Class frmTenav2
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
#End Region 
End Class
